/*
 * Check event data carrying a node item and column; Column stays -1 unless assigned.
 */
using System;
namespace Zalvevik.WinControl {
	public class CheckEventArgs: EventArgs {
		private zalvevikNodeItem	m_objItem;
		private int				m_nColumn = -1;

		public CheckEventArgs() {
		}

		public int Column {
			get {
				return(m_nColumn);
			}
			set {
				m_nColumn = value;
			}
		}

		public zalvevikNodeItem Item {
			get {
				return (m_objItem);
			}
			set {
				m_objItem = value;
			}
		}
	}
}
