/*
 * Change event data carrying only the affected node item; Item is null until set.
 */
using System;

namespace Zalvevik.WinControl
{
	public class ChangeEventArgs: EventArgs
	{
		private zalvevikNodeItem	m_objItem;

		public ChangeEventArgs()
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
