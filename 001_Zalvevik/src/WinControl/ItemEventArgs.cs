/*
 * Item event data carrying just a node item, which stays null until assigned.
 */
using System;

namespace Zalvevik.WinControl
{
	public class ItemEventArgs: EventArgs
	{
		private zalvevikNodeItem	m_objItem;

		public ItemEventArgs()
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
