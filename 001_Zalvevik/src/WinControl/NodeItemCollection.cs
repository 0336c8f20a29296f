/*
 * The child list of a node item, or the top-level list of a list control. Items added to a node's
 * collection get that node as their parent; items added to the control's collection get the
 * control, and the first of them becomes the control's top row. Removed items lose their parent,
 * and a removed top row gives way to the first node left. Each insert, removal or clear is
 * reported through the item's NotifyChange, and each change, or change of an item's properties
 * (such as Expand), repaints the control. Sort orders the items by the cells of the
 * given columns, compared by each column's data type, and raises Sorted with the direction.
 */
using System;
using System.Collections;
using System.Globalization;

namespace Zalvevik.WinControl
{
	public class NodeItemCollection : CollectionBaseEvents
	{
		public delegate void SortedHandler(bool bSortAsc);
		/// <summary>
		/// Raised after Sort with the direction used.
		/// </summary>
		public event SortedHandler Sorted;

		private zalvevikNodeItem m_objOwner = null;
		private ZalvevikListControl m_objControl = null;

		public NodeItemCollection()
		{
		}

		public NodeItemCollection(ZalvevikListControl owner)
		{
			m_objControl = owner;
		}

		/// <summary>
		/// Makes this the child list of objOwner.
		/// </summary>
		public void SetOwner(zalvevikNodeItem objOwner)
		{
			m_objOwner = objOwner;
		}

		public ZalvevikListControl Control
		{
			get { return m_objControl; }
			set { m_objControl = value; }
		}

		public int Add(zalvevikNodeItem objItem)
		{
			return List.Add(objItem);
		}

		public void AddRange(zalvevikNodeItem[] arrItems)
		{
			foreach (zalvevikNodeItem objItem in arrItems)
				Add(objItem);
		}

		public int IndexOf(zalvevikNodeItem objItem)
		{
			return List.IndexOf(objItem);
		}

		public void CopyTo(zalvevikNodeItem[] arrItems, int nIndex)
		{
			List.CopyTo(arrItems, nIndex);
		}

		public zalvevikNodeItem this[int nIndex]
		{
			get { return (zalvevikNodeItem)List[nIndex]; }
		}

		/// <summary>
		/// Orders the items by the cells of arrColumns, the first column deciding and the next
		/// ones breaking ties; equal items keep their order. With bSubItems the children of every
		/// item are sorted the same way.
		/// </summary>
		public void Sort(int[] arrColumns, bool bAscending, bool bSubItems)
		{
			SortItems(new NodeComparer(OwnerControl, arrColumns, bAscending), bSubItems);
			if (Sorted != null)
				Sorted(bAscending);
		}

		private void SortItems(NodeComparer objComparer, bool bSubItems)
		{
			zalvevikNodeItem[] arrItems = new zalvevikNodeItem[Count];
			CopyTo(arrItems, 0);
			// The original positions break ties, which keeps the sort stable.
			objComparer.Order = new ArrayList(arrItems);
			Array.Sort(arrItems, objComparer);
			for (int i = 0; i < arrItems.Length; i++)
				InnerList[i] = arrItems[i];
			if (bSubItems)
				foreach (zalvevikNodeItem objItem in arrItems)
					objItem.Nodes.SortItems(objComparer, true);
		}

		/// <summary>
		/// The control that shows this collection: its own, or the one its owner item belongs to.
		/// </summary>
		private ZalvevikListControl OwnerControl
		{
			get { return (m_objControl == null && m_objOwner != null) ? m_objOwner.Control : m_objControl; }
		}

		protected override void OnInsertComplete(int nIndex, object value)
		{
			zalvevikNodeItem objItem = (zalvevikNodeItem)value;
			objItem.Parent = m_objOwner;
			if (m_objOwner == null)
			{
				objItem.SetControl(m_objControl);
				if (m_objControl != null && m_objControl.TopNodeItem == null)
					m_objControl.TopNodeItem = objItem;
			}
			objItem.PropertyChanged += OnItemPropertyChanged;
			objItem.NotifyChange(objItem, zalvevikNodeItem.ChangeType.Insert);
			Repaint();
		}

		protected override void OnRemoveComplete(int nIndex, object value)
		{
			Release((zalvevikNodeItem)value, zalvevikNodeItem.ChangeType.Remove);
			MoveTopOffRemoved();
		}

		protected override void OnClear()
		{
			foreach (zalvevikNodeItem objItem in InnerList)
				Release(objItem, zalvevikNodeItem.ChangeType.Clear);
		}

		protected override void OnClearComplete()
		{
			MoveTopOffRemoved();
		}

		private void Release(zalvevikNodeItem objItem, zalvevikNodeItem.ChangeType enumChange)
		{
			objItem.PropertyChanged -= OnItemPropertyChanged;
			objItem.NotifyChange(objItem, enumChange);
			objItem.Parent = null;
		}

		/// <summary>
		/// A top row that was removed, or lies under a removed item, gives way to the control's
		/// first node, or to none; then the control repaints.
		/// </summary>
		private void MoveTopOffRemoved()
		{
			ZalvevikListControl objControl = OwnerControl;
			zalvevikNodeItem objRoot = (objControl == null) ? null : objControl.TopNodeItem;
			while (objRoot != null && objRoot.Parent != null)
				objRoot = objRoot.Parent;
			if (objRoot != null && objControl.Nodes.IndexOf(objRoot) < 0)
				objControl.TopNodeItem = objControl.Nodes.Count > 0 ? objControl.Nodes[0] : null;
			Repaint();
		}

		private void OnItemPropertyChanged(zalvevikNodeItem objItem, zalvevikNodeItem.Property enumProperty)
		{
			Repaint();
		}

		private void Repaint()
		{
			ZalvevikListControl objControl = OwnerControl;
			if (objControl != null)
				objControl.Invalidate();
		}

		/// <summary>
		/// Compares two items cell by cell: numbers and dates by value, Boolean cells by their
		/// checked state, other cells as text without regard to case.
		/// </summary>
		private class NodeComparer : IComparer
		{
			private ZalvevikListControl m_objControl;
			private int[] m_arrColumns;
			private bool m_bAscending;
			public ArrayList Order;

			public NodeComparer(ZalvevikListControl objControl, int[] arrColumns, bool bAscending)
			{
				m_objControl = objControl;
				m_arrColumns = arrColumns;
				m_bAscending = bAscending;
			}

			public int Compare(object x, object y)
			{
				int nResult = 0;
				foreach (int nColumn in m_arrColumns)
				{
					nResult = CompareCells((zalvevikNodeItem)x, (zalvevikNodeItem)y, nColumn);
					if (nResult != 0)
						break;
				}
				if (nResult == 0)
					return Order.IndexOf(x).CompareTo(Order.IndexOf(y));
				return m_bAscending ? nResult : -nResult;
			}

			private int CompareCells(zalvevikNodeItem x, zalvevikNodeItem y, int nColumn)
			{
				string strX = x.GetCellText(nColumn);
				string strY = y.GetCellText(nColumn);
				enumDataType enumType = enumDataType.Text;
				CultureInfo objCulture = CultureInfo.CurrentCulture;
				if (m_objControl != null && nColumn >= 0 && nColumn < m_objControl.Columns.Count)
				{
					enumType = m_objControl.Columns[nColumn].DataType;
					objCulture = m_objControl.Culture;
				}
				switch (enumType)
				{
					case enumDataType.Integer:
					case enumDataType.Real:
						return ToNumber(strX, objCulture).CompareTo(ToNumber(strY, objCulture));
					case enumDataType.DateTime:
						return ToDate(strX, objCulture).CompareTo(ToDate(strY, objCulture));
					case enumDataType.Boolean:
						return IsChecked(strX).CompareTo(IsChecked(strY));
					default:
						return String.Compare(strX, strY, true, objCulture);
				}
			}

			private static double ToNumber(string strValue, CultureInfo objCulture)
			{
				double dValue;
				return Double.TryParse(strValue, NumberStyles.Any, objCulture, out dValue) ? dValue : Double.MinValue;
			}

			private static DateTime ToDate(string strValue, CultureInfo objCulture)
			{
				DateTime dtValue;
				return DateTime.TryParse(strValue, objCulture, DateTimeStyles.None, out dtValue) ? dtValue : DateTime.MinValue;
			}

			/// <summary>
			/// The check-box rule the painters use: empty, "0", "F" and "FALSE" are unchecked.
			/// </summary>
			private static bool IsChecked(string strValue)
			{
				string strUpper = strValue.ToUpper();
				return !(strUpper == "" || strUpper == "0" || strUpper == "F" || strUpper == "FALSE");
			}
		}
	}
}
