/*
 * One row of the tree-line painters' work list: the node and whether its lines were drawn. A value
 * type, so the painters change a copy and store it back.
 */
namespace Zalvevik.WinControl
{
	public struct zalvevikNodeItemInfo
	{
		public zalvevikNodeItem m_objKey;
		public bool m_bVisited;

		public zalvevikNodeItemInfo(zalvevikNodeItem key, bool visited)
		{
			m_objKey = key;
			m_bVisited = visited;
		}
	}
}
