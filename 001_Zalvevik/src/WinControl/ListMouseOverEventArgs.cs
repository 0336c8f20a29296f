/*
 * Mouse-over event data holding a node item and column, both set through properties after
 * construction.
 */
using System;

namespace Zalvevik.WinControl
{
	public class ListMouseOverEventArgs: EventArgs
	{
		private zalvevikNodeItem		m_objItem;
		/// <summary>
		/// Stays -1 until Column is set.
		/// </summary>
		private int				m_nColumn = -1;

		public ListMouseOverEventArgs()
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


	}
}
