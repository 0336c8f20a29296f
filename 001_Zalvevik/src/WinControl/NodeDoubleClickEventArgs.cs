/*
 * Double-click event data with a node item and column but no mouse button, unlike
 * NodeClickEventArgs.
 */
using System;

namespace Zalvevik.WinControl
{
	public class NodeDoubleClickEventArgs: EventArgs
	{
		private zalvevikNodeItem						m_objItem;
		/// <summary>
		/// Stays -1 until Column is set.
		/// </summary>
		private int										m_nColumn = -1;

		public NodeDoubleClickEventArgs()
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
	}
}
