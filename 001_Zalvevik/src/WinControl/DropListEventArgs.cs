/*
 * Drop-list event data carrying only the node item, with no column or button.
 */
using System;

namespace Zalvevik.WinControl
{
	public class DropListEventArgs: EventArgs
	{
		private zalvevikNodeItem	m_objItem;

		public DropListEventArgs()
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
	}
}
