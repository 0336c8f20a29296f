/*
 * Event data of the explorer bar: its first paint, the list and item under the pointer, and the
 * item a drag starts on. An index is -1 where there is no list or item.
 */
using System;

namespace Zalvevik.WinControl.ExplorerBar
{
	public class FirstDrawEventArgs : EventArgs
	{
	}

	public class ItemOverEventArgs : EventArgs
	{
		private int m_nListIndex = -1;
		private int m_nItemIndex = -1;

		public int ListIndex
		{
			get
			{
				return m_nListIndex;
			}
			set
			{
				m_nListIndex = value;
			}
		}

		public int ItemIndex
		{
			get
			{
				return m_nItemIndex;
			}
			set
			{
				m_nItemIndex = value;
			}
		}
	}

	public class DragOutEventArgs : EventArgs
	{
		private int m_nListIndex = -1;
		private int m_nItemIndex = -1;

		public int ListIndex
		{
			get
			{
				return m_nListIndex;
			}
			set
			{
				m_nListIndex = value;
			}
		}

		public int ItemIndex
		{
			get
			{
				return m_nItemIndex;
			}
			set
			{
				m_nItemIndex = value;
			}
		}
	}

	public delegate void FirstDrawEventHandler(object sender, FirstDrawEventArgs e);
	public delegate void ItemOverEventHandler(object sender, ItemOverEventArgs e);
	public delegate void DragOutEventHandler(object sender, DragOutEventArgs e);
}
