/*
 * Click event data combining node item, column and mouse button, each set through its property
 * after the parameterless constructor.
 */
using System;

namespace Zalvevik.WinControl
{
	public class NodeClickEventArgs: EventArgs
	{
		private zalvevikNodeItem						m_objItem;
		/// <summary>
		/// Defaults to MouseButtons.None until Button is set.
		/// </summary>
		private System.Windows.Forms.MouseButtons	m_button;
		/// <summary>
		/// Stays -1 unless Column is assigned.
		/// </summary>
		private int										m_nColumn = -1;

		public NodeClickEventArgs()
		{
		}

		public zalvevikNodeItem Item
		{
			get
			{
				return (m_objItem);
			}
			set
			{
				m_objItem = value;
			}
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
