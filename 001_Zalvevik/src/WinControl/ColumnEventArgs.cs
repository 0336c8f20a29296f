/*
 * Column event data pairing a column index with the mouse button, with no node item involved.
 */
using System;

namespace Zalvevik.WinControl
{
	public class ColumnEventArgs: EventArgs
	{
		/// <summary>
		/// Defaults to MouseButtons.None until Button is set.
		/// </summary>
		private System.Windows.Forms.MouseButtons	m_button;
		private int										m_nColumn = -1;

		public ColumnEventArgs()
		{
		}

		public int Column
		{
			get
			{
				return(m_nColumn);
			}
			set
			{
				m_nColumn = value;
			}
		}

		public System.Windows.Forms.MouseButtons Button
		{
			get
			{
				return(m_button);
			}
			set
			{
				m_button = value;
			}
		}
	}
}
