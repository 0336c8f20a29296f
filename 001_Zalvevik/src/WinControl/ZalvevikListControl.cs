/*
 * Supplies the geometry, hit-testing and state-changing helpers behind a columned list that can
 * also show rows as an expandable tree. Fields hold scroll state, display options, fonts, images,
 * the node and column collections, and the private delegates behind the public events. Hit-test
 * methods (cell, header, header sizer, line sizer, expand box, checkbox) all repeat one column
 * walk: in Scroll mode the horizontal scroll value is a pixel offset, otherwise it is a count of
 * leading visible columns to skip, and with FillList the last visible column is stretched to the
 * right edge. Toggle and ScrollTo move m_topNodeItem so a node and its children stay on screen.
 * SetSelected and ContinuousSelection share m_currNodeItem, m_startNodeItem and m_enumSelDirection
 * to grow and shrink a range selection. The reversible-line painters draw resize guides with XOR
 * and rely on m_ptLastPoint to erase the previous guide.
 */
using System;
using System.Globalization;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Zalvevik.WinControl
{
	public partial class ZalvevikListControl:zalvevikControl
	{
		#region Constants
		private const int MIN_COLUMNWIDTH = 5;
		private const int MIN_LINEHEIGHT = 10;
		#endregion
		#region Member Variables
		protected int m_nHorzValue = 0;
		protected int m_nVertValue = 0;
		private int m_nItemHeightOffset = 0;
		private int m_nBodyIndent = 0;
		private int m_nSortColumn = -1;
		private int m_nPrintColWidth = 0;
		private int m_nDelta = 0;
		private int m_nDragOffset = 0;
		private int m_nCustomHeaderHeight = 0;
		
		private bool m_bDisplayTitle = false;
		private bool m_bHorzGridLines = false;
		private bool m_bVertGridLines = false;
		private bool m_bAlternateColor = false;
		private bool m_bNewSort = true;
		/// <summary>
		/// When a collapse hides the current node, Toggle keeps its Selected flag if this is true
		/// and clears it otherwise, before the collapsed parent becomes current and selected.
		/// </summary>
		private bool m_bSelectedNodes = false;
		private bool m_bLabelEdit = false;
		private bool m_bFirstClick = false;
		private bool m_bMultiSelect = false;

		protected enumHostControl m_enumHostControl = enumHostControl.None;
		private enumPreColumnType m_enumPreColumnType = enumPreColumnType.None;
		/// <summary>
		/// With Indent, the hit-test and layout methods read the horizontal scroll value as a
		/// number of visible columns to skip rather than as a pixel offset.
		/// </summary>
		private enumHorzScrollType m_enumHorzScrollType = enumHorzScrollType.Indent;
		private enumItemHeightType m_enumItemHeightType = enumItemHeightType.Fixed;
		private enumArrowAlign m_enumArrowAlign = enumArrowAlign.Right;
		private enumSortDirection m_enumSortDirection = enumSortDirection.Ascend;
		private enumDragStatus m_enumDragStatus = enumDragStatus.None;
		/// <summary>
		/// Direction in which the range selection grew from its anchor; None means no range has
		/// been started, so ContinuousSelection anchors a new one.
		/// </summary>
		private enumSelDirection m_enumSelDirection = enumSelDirection.None;
		private enumStyle m_enumHeaderStyle = enumStyle.Standard;
		/// <summary>
		/// Paired with m_nMouseColHeader to remember which header column the mouse is over and in
		/// what state, so SetColumnHeader repaints only on a real change.
		/// </summary>
		private enumColHeaderStatus m_enumColHeaderStatus = enumColHeaderStatus.None;
		private enumSelectedStyle m_enumSelectedStyle = enumSelectedStyle.Highlight;
		private TextImageRelation m_enumTextImageRelation = TextImageRelation.ImageBeforeText;
		private enumLineType m_enumLineType = enumLineType.None;

		private Font m_fntTitle = null;
		private Font m_fntHeader = null;
		private Font m_fntPreColumn = null;
		private Font m_fntBodyFont = null;
		private Font m_fntSelected = null;

		private Image m_imgOpen = null;
		private Image m_imgTitle = null;
		private Image m_imgClose = null;
		private Image m_imgCheckUp = null;
		private Image m_imgCheckDown = null;
		private Image m_imgPreColumn = null;
		private Image m_imgBackground = null;
		private Image m_imgCheckDisabled = null;

		private Bitmap m_bmpList = null;

		private ImageList m_ImageList = null;
		
		private CultureInfo m_objCulture = null;

		private NodeItemCollection m_arrNodeItems = null;
		private ColumnItemCollection m_arrColumnItems = null;

		/// <summary>
		/// First node drawn at the top of the items area; Toggle and ScrollTo move it, and
		/// IsNodeItemInViewport measures down from it.
		/// </summary>
		protected zalvevikNodeItem m_topNodeItem = null;
		/// <summary>
		/// Focused node; range selection extends from it, and in single-select mode it is the only
		/// node GetItemSelected can report as selected.
		/// </summary>
		protected zalvevikNodeItem m_currNodeItem = null;
		protected zalvevikNodeItem m_dragNodeItem = null;
		/// <summary>
		/// Anchor of the range selection; SetSelected switches from deselecting to selecting when
		/// its walk reaches this node.
		/// </summary>
		private zalvevikNodeItem m_startNodeItem = null;
		private zalvevikNodeItem m_startDragOutItem = null;
		private Hashtable m_mapNodeToRect = null;
		private ArrayList m_arrNodeKeys = new ArrayList();
		private zalvevikColumnItem m_objSortColumn = null;

		private ItemEventArgs m_eventItemArgs = null;
		private CheckEventArgs m_eventCheckArgs = null;
		private ChangeEventArgs m_eventChangeArgs = null;
		private ColumnEventArgs m_eventColumnArgs = null;
		private DropListEventArgs m_eventDropListArgs = null;
		private NodeClickEventArgs m_eventNodeClickArgs = null;
		private ListMouseOverEventArgs m_eventListMouseOverArgs = null;
		private AfterColumnSortEventArgs m_eventAfterColumnSortArgs = null;
		private NodeDoubleClickEventArgs m_eventNodeDoubleClickArgs = null;
		private BeforeColumnSortEventArgs m_eventBeforeColumnSortArgs = null;
		
		private Cursor m_tmpCursor = null;
		/// <summary>
		/// GetItemSelected reads Visible on this box whenever it is asked about the current node,
		/// so it must exist before selection is queried.
		/// </summary>
		private TextBox m_objEdit = null;

		/// <summary>
		/// Backing delegates for the public events; the custom add and remove accessors below
		/// combine handlers into these fields.
		/// </summary>
		private EventListMouseOverEventHandler m_eventListMouseOver = null;
		private EventChangeEventHandler m_eventChange = null;
		private EventCheckClickEventHandler m_eventCheckClick = null;
		private EventDropListEventHandler m_eventDropList = null;
		private EventHeaderClickEventHandler m_eventHeaderClick = null;
		private EventHeaderDoubleClickEventHandler m_eventHeaderDoubleClick = null;
		private EventNodeClickEventHandler m_eventNodeClick = null;
		private EventNodeDoubleClickEventHandler m_eventNodeDoubleClick = null;
		private EventHandler m_eventItemLineHeightChanged = null;
		private AfterColumnSortEventHandler m_eventAfterColumnSort = null;
		private BeforeColumnSortEventHandler m_eventBeforeColumnSort = null;

		#endregion

		#region Events
		//	classifies ListMouseOver event
		/// <summary>
		/// Handler signatures for the control's events, each taking the sender and its own argument
		/// type.
		/// </summary>
		public delegate void EventListMouseOverEventHandler(object sender, ListMouseOverEventArgs e);
		/// <summary>
		/// Handlers are combined into m_eventListMouseOver; removing a handler that was never added
		/// leaves the delegate unchanged, as with any delegate subtraction.
		/// </summary>
		public event EventListMouseOverEventHandler EventListMouseOver
		{
			add { m_eventListMouseOver += value; }
			remove { m_eventListMouseOver -= value; }
		}

		//	classifies ItemChange event
		/// <summary>
		/// Represents the method that handles the change event of a control.
		/// </summary>
		public delegate void EventChangeEventHandler(object sender, ChangeEventArgs e);
		public event EventChangeEventHandler EventChange
		{
			add { m_eventChange += value; }
			remove { m_eventChange -= value; }
		}

		//	classifies ItemCheckClick event
		public delegate void EventCheckClickEventHandler(object sender, CheckEventArgs e);
		public event EventCheckClickEventHandler EventCheckClick
		{
			add { m_eventCheckClick += value; }
			remove { m_eventCheckClick -= value; }
		}

		//	classifies ItemDrop event
		/// <summary>
		/// Represents the method that handles Drop-List events in the control.
		/// </summary>
		public delegate void EventDropListEventHandler(object sender, DropListEventArgs e);
		public event EventDropListEventHandler EventDropList
		{
			add { m_eventDropList += value; }
			remove { m_eventDropList -= value; }
		}

		//	classifies HeaderClick event
		/// <summary>
		/// Header Click event handler.
		/// </summary>
		public delegate void EventHeaderClickEventHandler(object sender, ColumnEventArgs e);
		public event EventHeaderClickEventHandler EventHeaderClick
		{
			add { m_eventHeaderClick += value; }
			remove { m_eventHeaderClick -= value; }
		}

		//	classifies HeaderDoubleClick event
		/// <summary>
		/// Header Double Click event handler.
		/// </summary>
		public delegate void EventHeaderDoubleClickEventHandler(object sender, ColumnEventArgs e);
		public event EventHeaderDoubleClickEventHandler EventHeaderDoubleClick
		{
			add { m_eventHeaderDoubleClick += value; }
			remove { m_eventHeaderDoubleClick -= value; }
		}

		//	classifies ItemClick event
		/// <summary>
		/// NodeClick event handler.
		/// </summary>
		public delegate void EventNodeClickEventHandler(object sender, NodeClickEventArgs e);
		public event EventNodeClickEventHandler EventNodeClick
		{
			add { m_eventNodeClick += value; }
			remove { m_eventNodeClick -= value; }
		}

		//	classifies ItemDoubleClick event
		/// <summary>
		/// NodeDoubleClick event handler.
		/// </summary>
		public delegate void EventNodeDoubleClickEventHandler(object sender, NodeDoubleClickEventArgs e);
		public event EventNodeDoubleClickEventHandler EventNodeDoubleClick
		{
			add { m_eventNodeDoubleClick += value; }
			remove { m_eventNodeDoubleClick -= value; }
		}

        //classifies the ItemLineHeightChange event
        public event EventHandler EventItemLineHeightChanged
        {
            // Uses the plain EventHandler signature, so subscribers receive no custom event data
            // for a line height change.
            add { m_eventItemLineHeightChanged += value; }
            remove { m_eventItemLineHeightChanged -= value; }
        }

		//	classifies AfterSort event
		public delegate void AfterColumnSortEventHandler(object sender, AfterColumnSortEventArgs e);
		public event AfterColumnSortEventHandler EventAfterColumnSort
		{
			add { m_eventAfterColumnSort += value; }
			remove { m_eventAfterColumnSort -= value; }
		}

		//	classifies BeforeSort event
		public delegate void BeforeColumnSortEventHandler(object sender, BeforeColumnSortEventArgs e);
		public event BeforeColumnSortEventHandler EventBeforeColumnSort
		{
			add { m_eventBeforeColumnSort += value; }
			remove { m_eventBeforeColumnSort -= value; }
		}
		#endregion
		#region Methods
		/// <summary>
		/// Stores the header column under the mouse and its status, then repaints only the header
		/// strip. Returning early when both values are unchanged stops every mouse move inside the
		/// same header from causing a repaint.
		/// </summary>
		private void SetColumnHeader(int nColHeader, enumColHeaderStatus status)
		{
			if(nColHeader == m_nMouseColHeader && m_enumColHeaderStatus == status)
				return;
			m_nMouseColHeader = nColHeader;
			m_enumColHeaderStatus = status;
			Invalidate(GetHeaderRect());
		}
		/// <summary>
		/// Walks visible nodes from objStartNode toward objEndNode (down or up) and sets each one's
		/// Selected flag. If the walk is deselecting and reaches the anchor, it switches to
		/// selecting and records the new direction, so shrinking a range past its anchor grows it
		/// on the other side. Example: anchor C, range C..E grown Down, user moves up to A: E and D
		/// are cleared, C flips the mode, then C, B and A are selected and the direction becomes
		/// Up.
		/// </summary>
		private void SetSelected(zalvevikNodeItem objStartNode, zalvevikNodeItem objEndNode, enumSelDirection selDirection, bool bSelected)
		{
			zalvevikNodeItem objNode = objStartNode;
			// Any direction other than Down walks upward.
			bool bDown = selDirection == enumSelDirection.Down ? true : false;

			// Stops at the end node or when the walk runs off the visible list; the end node is
			// handled after the loop.
			while(objNode != objEndNode && objNode != null)
			{
				if(objNode == m_startNodeItem && !bSelected)
				{
					bSelected = !bSelected;
					m_enumSelDirection = selDirection;
				}
				objNode.Selected = bSelected;
				objNode = bDown ? objNode.NextVisibleNode() : objNode.PrevVisibleNode();
			}
			// The target node ends the range, so it stays selected even when the walk was
			// deselecting toward the anchor; skipped when the walk ran out of nodes before
			// reaching it.
			if(objNode != null)
				objNode.Selected = true;
		}
		/// <summary>
		/// Extends or shrinks the range selection from the current node to nextNodeItem. Moving in
		/// the direction the range grew selects the nodes passed over, and moving the opposite way
		/// deselects them, with SetSelected handling the crossing of the anchor. This method does
		/// not change m_currNodeItem.
		/// </summary>
		private void ContinuousSelection(zalvevikNodeItem nextNodeItem, enumSelDirection selDirection)
		{
			switch (m_enumSelDirection)
			{
				case enumSelDirection.Down:
					if(selDirection == enumSelDirection.Down)
					{
						SetSelected(m_currNodeItem, nextNodeItem, selDirection, true);
					}
					else if(selDirection == enumSelDirection.Up)
					{
						SetSelected(m_currNodeItem, nextNodeItem, selDirection, false);
					}
					break;
				case enumSelDirection.Up:
					if(selDirection == enumSelDirection.Up)
					{
						SetSelected(m_currNodeItem, nextNodeItem, selDirection, true);
					}
					else if(selDirection == enumSelDirection.Down)
					{
						SetSelected(m_currNodeItem, nextNodeItem, selDirection, false);
					}
					break;
				default:
					// With no current node the target becomes the anchor, so the new range is that
					// single node.
					m_startNodeItem  = m_currNodeItem != null ? m_currNodeItem : nextNodeItem;
					m_enumSelDirection = selDirection;
					SetSelected(m_startNodeItem, nextNodeItem, selDirection, true);
					break;
			}
		}
		/// <summary>
		/// Expands or collapses a node that has children; nodes without children are ignored. On
		/// expand, m_topNodeItem is moved when needed so the node and its newly shown children fit
		/// on screen. On collapse, a current node hidden inside the collapsed branch is moved up to
		/// the collapsed node.
		/// </summary>
		private void Toggle(Graphics GP, zalvevikNodeItem objNodeItem)
		{
			if(objNodeItem == null)
				return;
			if(objNodeItem.Items.Count <= 0)
				return;

			int nTotalHeight = 0;
			int nItemHeight = 0;
			bool bFirstNodeFound = false;
			Rectangle rcItemsRect = GetListItemsRectangle();
			zalvevikNodeItem objTestNodeItem = null;
			zalvevikNodeItem objEndNodeItem	= null;

			if(!objNodeItem.IsExpanded)
			{
				// Find the first visible node, skipping the caption of the parent node
				objTestNodeItem = m_topNodeItem;
				
				//	Find the node to stop looking for more visible sibling's
				objEndNodeItem = objNodeItem.NextVisibleNode();
				// The node below is captured before Expand, because afterwards NextVisibleNode
				// would return the first child instead of the node that marks the end of the
				// expanded block.
				objNodeItem.Expand();
				
				//	if we did not find one, that means the only thing below objNode in terms
				//	of visibility is it's children, so loop until we run out of items
				if(objEndNodeItem == null)
					objEndNodeItem = FindLastNode();

				// Sums line heights from the current top. Exceeding the items height first means
				// the end of the block is below the viewport; reaching the end node first means it
				// already fits. Example: height 100 and 20-pixel lines means five lines fit, and
				// the sixth brings the total to 120.
				while(nTotalHeight <= rcItemsRect.Height && objTestNodeItem != null)
				{
					nItemHeight = LineItemHeight(GP,objTestNodeItem);
					nTotalHeight += nItemHeight;				// check previous height
					if(nTotalHeight > rcItemsRect.Height)
						objTestNodeItem = null;
					else if(objTestNodeItem == objEndNodeItem)
					{
						bFirstNodeFound = true;
						objTestNodeItem = null;
					}
					else
						objTestNodeItem = objTestNodeItem.NextVisibleNode();
				}

				// The block does not fit from the current top, so heights are summed upward from
				// the end of the block to choose a new top.
				if(!bFirstNodeFound)
				{
					// Go in reverse to find the highest item which renders the selected node onscreen
					objTestNodeItem = objEndNodeItem;
					nTotalHeight = 0;
					while(nTotalHeight <= rcItemsRect.Height && objTestNodeItem != null)
					{
						nItemHeight = LineItemHeight(GP,objTestNodeItem);	// calculate current height
						nTotalHeight += nItemHeight;						// add current height to height count

						// On overflow before the toggled node is reached, the block is taller than
						// the view, so the toggled node becomes the top. On overflow after it, the
						// top is the line just below the one that overflowed.
						if(nTotalHeight > rcItemsRect.Height)			//	if we are taller than the window
							m_topNodeItem = bFirstNodeFound ? objTestNodeItem.NextVisibleNode() : objNodeItem;
						
						if(objTestNodeItem == objNodeItem)
						{
							bFirstNodeFound = true;
							objTestNodeItem = objTestNodeItem.PrevVisibleNode();
						}
						else
							objTestNodeItem = objTestNodeItem.PrevVisibleNode();
					}
				}
			}
			else
			{
				// Collapse branch: the visible descendants are searched before Collapse, because
				// afterwards they are no longer reachable through NextVisibleNode.
				objTestNodeItem = objNodeItem;
				// The search runs up to the node after the branch: NextNode, else the next sibling
				// of the nearest ancestor that has one, else the end of the list.
				objEndNodeItem = objNodeItem.NextNode;
				if(objEndNodeItem == null)
					objEndNodeItem = objNodeItem.NextVisibleBranch(objNodeItem);

				objTestNodeItem = objTestNodeItem.NextVisibleNode();

				for(;objTestNodeItem != objEndNodeItem && objTestNodeItem != null;
						objTestNodeItem = objTestNodeItem.NextVisibleNode())
				{
					// Focus cannot stay on a row that is about to be hidden, so the collapsed node
					// becomes current and selected.
					if(objTestNodeItem == m_currNodeItem)
					{
						if (! m_bSelectedNodes)
							m_currNodeItem.Selected = false;

						SetCurrentNodeItem(objNodeItem);
						m_currNodeItem.Selected = true;
						objTestNodeItem = objEndNodeItem;
					}
				}
				objNodeItem.Collapse();
			}
		}
		/// <summary>
		/// Brings objNodeItem on screen by the same two-pass height walk used by Toggle. It also
		/// expands the node, so its children are included in the block kept visible. If neither
		/// pass places the node, it becomes the top line.
		/// </summary>
		private void ScrollTo(Graphics GP, zalvevikNodeItem objNodeItem)
		{
			if(objNodeItem == null)
				return;

			int nTotalHeight = 0;
			int nItemHeight = 0;
			bool bFirstNodeFound = false;
			Rectangle rcItemsRect = GetListItemsRectangle();
			zalvevikNodeItem objTestNodeItem = null;
			zalvevikNodeItem objEndNodeItem	= null;

			// Find the first visible node, skipping the caption of the parent node
			objTestNodeItem = m_topNodeItem;
				
			//	Find the node to stop looking for more visible sibling's
			objEndNodeItem = objNodeItem.NextVisibleNode();
			// Expanding here means calling ScrollTo opens the target node as a side effect.
			objNodeItem.Expand();
				
			//	if we did not find one, that means the only thing below objNode in terms
			//	of visibility is it's children, so loop until we run out of items
			if(objEndNodeItem == null)
				objEndNodeItem = FindLastNode();

			// A node just above the top line has that line as its end node, which would end the
			// forward pass at once with the node still off screen; it becomes the top line.
			if(objEndNodeItem == m_topNodeItem)
				m_topNodeItem = objTestNodeItem = objNodeItem;

			// Forward pass: if the line after the block is reached within the items height, the
			// current top already shows the node and nothing changes.
			while(nTotalHeight <= rcItemsRect.Height && objTestNodeItem != null)
			{
				nItemHeight = LineItemHeight(GP,objTestNodeItem);
				nTotalHeight += nItemHeight;				// check previous height
				if(nTotalHeight > rcItemsRect.Height)
					objTestNodeItem = null;
				else if(objTestNodeItem == objEndNodeItem)
				{
					bFirstNodeFound = true;
					objTestNodeItem = null;
				}
				else
					objTestNodeItem = objTestNodeItem.NextVisibleNode();
			}

			if(!bFirstNodeFound)
			{
				// Go in reverse to find the highest item which renders the selected node onscreen
				objTestNodeItem = objEndNodeItem;
				nTotalHeight = 0;
				while(nTotalHeight <= rcItemsRect.Height && objTestNodeItem != null)
				{
					nItemHeight = LineItemHeight(GP,objTestNodeItem);	// calculate current height
					nTotalHeight += nItemHeight;						// add current height to height count

					// Ends the reverse pass at the first overflow and picks the top the same way
					// Toggle does.
					if(nTotalHeight > rcItemsRect.Height)			//	if we are taller than the window
					{
						m_topNodeItem = bFirstNodeFound ? objTestNodeItem.NextVisibleNode() : objNodeItem;
						objTestNodeItem = null;
					}
					else if(objTestNodeItem == objNodeItem)
					{
						bFirstNodeFound = true;
						objTestNodeItem = objTestNodeItem.PrevVisibleNode();
					}
					else
						objTestNodeItem = objTestNodeItem.PrevVisibleNode();
				}
			}
			// Covers the case where the reverse walk reached the start of the list without
			// overflowing and without meeting the node.
			if(!bFirstNodeFound)
				m_topNodeItem = objNodeItem;
		}

		//	will return the cell (if it is one), identified by the mouse
		private int CellFromPoint(zalvevikNodeItem objItem, Rectangle rcLine, int nXScroll, Point ptPos, ref Rectangle rcItem)
		{
			if(objItem == null)
				return -1;

			int nWidth = 0;
			int nPosX = 0;
			int nPosY = 0;
			int nCol = 0;
			int nOffset = 0;
			int nColOffset = 0;
			int nLastVisibleCol = -1;
			// The output rectangle starts as the whole line so it keeps the line's Y and height.
			rcItem = rcLine;

			// Finds the last visible column from the right; FillList widens only that column.
			if(FillList)
			{
				nCol = Columns.Count-1;
				for(;nCol >= 0;nCol--)
					if(Columns[nCol].Visible)
					{
						nLastVisibleCol = nCol;
						break;
					}
			}
			
			// Cells start after the pre-column when one is shown.
			if(PreColumnType != enumPreColumnType.None)
				nColOffset = PreColumnWidth;

			// Scroll mode: each cell's X is the line X plus the widths of earlier visible columns
			// plus the pre-column width, minus the pixel scroll, and the walk stops once a cell
			// starts past the line's right edge.
			if(HorzScrollType == enumHorzScrollType.Scroll)
			{
				rcItem.X = 0;
				rcItem.Width = 0;
				for(nCol = 0;nCol < Columns.Count && rcItem.Left < rcLine.Right;nCol++)
				{
					if(Columns[nCol].Visible)
					{
						nWidth = Columns[nCol].Width;
						rcItem.X = rcLine.X+nPosX+nColOffset-nXScroll;
						rcItem.Width = nWidth;
						nPosX += nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcLine.Right - rcItem.Right);
						}

						if(rcItem.Contains(ptPos))
							return nCol;
					}
				}
			}
			else
			{
				rcItem.X += nColOffset;

				// Indent mode: the first nXScroll visible columns are counted off in nOffset, and
				// the rest are packed from the pre-column edge until their total width passes the
				// line width.
				for(nCol = 0;nCol < Columns.Count && nPosY <= rcLine.Width;nCol++)
				{
					if( (nOffset >= nXScroll) && Columns[nCol].Visible)
					{
						nWidth = Columns[nCol].Width;
						rcItem.X += nPosX;
						rcItem.Width = nWidth;
						nPosX = nWidth;
						nPosY+=nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcLine.Right - rcItem.Right);
						}

						if(rcItem.Contains(ptPos))
							return nCol;
					}
					else if(nOffset < nXScroll && Columns[nCol].Visible)
						nOffset++;
				}
			}
			return -1;
		}

		/// <summary>
		/// Hit-tests the checkbox glyph in a Boolean column that has a checkbox style; every other
		/// column returns false. The glyph is placed with the column's CheckAlign inside the cell
		/// shrunk by one pixel. A Custom checkbox with no image for the current state leaves the
		/// rectangle empty, so nothing is hit.
		/// </summary>
		private bool PointInCheckBox(zalvevikNodeItem objItem, int nColumn, 
			Rectangle rcItem, Point ptMousePos )
		{
			Size sz = new Size(13,13);
			Image img = null;
			Rectangle rcCheckBox = Rectangle.Empty;
			ButtonState eBtnState = System.Windows.Forms.ButtonState.Normal;
			ContentAlignment eAlign = ContentAlignment.MiddleCenter;
			System.Windows.Forms.VisualStyles.CheckBoxState eRendererState = 
				System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal;

			if(nColumn < 0)
				return false;
			if(nColumn >= Columns.Count)
				return false;
			if(Columns[nColumn].DataType != enumDataType.Boolean)
				return false;
			if(Columns[nColumn].Format.CheckBox == enumCheckBox.None)
				return false;
			
			eAlign = ConvertAlignment(Columns[nColumn].Format.CheckAlign, ContentAlignment.MiddleCenter);
			
			// rcItem is a value copy, so this one-pixel shrink does not affect the caller's
			// rectangle.
			rcItem.Inflate(-1,-1);
			
			// Empty, "0", "F" and "FALSE", in any case, count as unchecked; any other text counts
			// as checked. The state chooses the glyph size for System style and the image for
			// Custom style.
			switch(objItem.GetCellText(nColumn).ToUpper())
			{
				case "":
				case "0":
				case "F":
				case "FALSE":
					eRendererState = System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal;
					eBtnState = System.Windows.Forms.ButtonState.Normal;
					// Without focus, the renderer state is the disabled one and ButtonState.Inactive
					// is added, which for Custom style selects the disabled image.
					if(!Focused)
					{
						eRendererState = System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedDisabled;
						eBtnState |= System.Windows.Forms.ButtonState.Inactive;
					}
					break;
				default:
					eRendererState = System.Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal;
					eBtnState = System.Windows.Forms.ButtonState.Checked;
					if(!Focused)
					{
						eRendererState = System.Windows.Forms.VisualStyles.CheckBoxState.CheckedDisabled;
						eBtnState |= System.Windows.Forms.ButtonState.Inactive;
					}
					break;
			}

			// Calculate checkbox rectangle
			switch (Columns[nColumn].Format.CheckBox)
			{
				// Flat and Standard use the fixed 13 by 13 size.
				case enumCheckBox.Flat:
					sz = new Size(Math.Min(sz.Width, rcItem.Width), Math.Min(sz.Height, rcItem.Height));
					rcCheckBox = AlignRectangle(sz, rcItem, eAlign);
					break;
				case enumCheckBox.Standard:
					sz = new Size(Math.Min(sz.Width, rcItem.Width), Math.Min(sz.Height, rcItem.Height));
					rcCheckBox = AlignRectangle(sz, rcItem, eAlign);
					break;
				case enumCheckBox.System:
					// The glyph size is measured through a temporary Graphics only when visual
					// styles are active; otherwise the 13 by 13 default is kept.
					if (System.Windows.Forms.Application.RenderWithVisualStyles)
					{
						using(Graphics g = CreateGraphics())
						{
							sz = System.Windows.Forms.CheckBoxRenderer.GetGlyphSize(g, eRendererState);
						}
					}
					sz = new Size(Math.Min(sz.Width, rcItem.Width), Math.Min(sz.Height, rcItem.Height));
					rcCheckBox = AlignRectangle(sz, rcItem, eAlign);
					break;
				case enumCheckBox.Custom:
					if ((eBtnState & ButtonState.Inactive) != 0)
						img = ImageCheckDisabled;
					else if ((eBtnState & ButtonState.Checked) != 0)
						img = ImageCheckDown;
					else
						img = ImageCheckUp;
					if (img != null)
					{
						sz = img.Size;
						rcCheckBox = AlignRectangle(sz, rcItem, eAlign);
					}
					break;
			}
			return rcCheckBox.Contains(ptMousePos);
		}
		/// <summary>
		/// Toggles a Boolean cell's text when the click lands on its checkbox, keeping the text's
		/// encoding: empty or "0" becomes "1", and "1" becomes "0"; "T" and "F" swap, and "TRUE"
		/// and "FALSE" swap. Case is not kept, so "true" becomes "FALSE", and any other text
		/// becomes an empty string, which reads as unchecked. On a hit it raises the check event
		/// and repaints the full cell, then returns true.
		/// </summary>
		private bool ChangeBooleanCell(zalvevikNodeItem objItem, int nColumn, 
			Rectangle rcItem, Point ptMousePos)
		{
			string strTemp = objItem.GetCellText(nColumn);
			bool bChanged = false;
			switch(strTemp.ToUpper())
			{
				case "":
				case "0":
					strTemp = "1";
					break;
				case "1":
					strTemp = "0";
					break;
				case "F":
					strTemp = "T";
					break;
				case "T":
					strTemp = "F";
					break;
				case "FALSE":
					strTemp = "TRUE";
					break;
				case "TRUE":
					strTemp = "FALSE";
					break;
				default:
					strTemp = "";
					break;
			} 
			// The new text is computed before the hit test but written only when the click is
			// inside the checkbox.
			if(PointInCheckBox(objItem, nColumn, rcItem, ptMousePos))
			{
				objItem.SetCellText(nColumn,strTemp);
				bChanged = true;
				CheckEventArgs eCheckBox = new CheckEventArgs();
				eCheckBox.Item = objItem;
				eCheckBox.Column = nColumn;
				OnCheckClick(eCheckBox);
				Invalidate(rcItem);
			}
			return bChanged;
		}
		// 	Will look for if the mouse is positioned over the items +/- box
		private bool CheckPlusMinus(zalvevikNodeItem objItem, Rectangle rcLine, Point ptMouse, bool bToggle)
		{
			if(objItem == null)
				return false;
			
			int nLevel = 0;
			bool bTest = false;
			Rectangle rcPlusMinus = Rectangle.Empty;
			ContentAlignment eAlign = ContentAlignment.MiddleCenter;
			zalvevikCellFormat objFormat = null;
		
			nLevel = GetLevel(objItem,0);
			// Header rows place the box by cell 0's text alignment (MiddleLeft by default); other
			// rows use MiddleCenter.
			if(objItem.Header)
			{
				objFormat = objItem.GetCellFormat(0);
				if(objFormat != null)
					eAlign = ConvertAlignment(objFormat.TextAlign, ContentAlignment.MiddleLeft);
			}
			if(ListType == enumListType.Flat)
			{
				if(nLevel == 0)
					rcPlusMinus = GetPlusMinusBox(objItem,eAlign, rcLine);
				else
				{
					// Each tree level moves the box 14 pixels right and narrows the line by the
					// same amount. Example: at level 2 the box is searched in a line starting 28
					// pixels in.
					rcLine.Offset(nLevel*14,0);
					rcLine.Width -= nLevel*14;
					rcPlusMinus = GetPlusMinusBox(objItem,eAlign, rcLine);
				}
			}
			else
			{
				rcLine.Offset(nLevel*14,0);
				rcLine.Width -= nLevel*14;
				rcPlusMinus = GetPlusMinusBox(objItem,eAlign, rcLine);
			}
			
			
			// Widens the target by 2 pixels on every side so clicks just outside the drawn box
			// still count.
			rcPlusMinus.Inflate(2,2);
			if(rcPlusMinus.Contains(ptMouse))
			{
				if(bToggle)
				{
					// Toggle measures line heights, so a temporary Graphics is created and
					// disposed around it.
					Graphics GP = CreateGraphics();
					Toggle(GP,objItem);
					UpdateView(objItem);
					GP.Dispose();GP=null;
					Invalidate();
				}
				bTest = true;
			}
			return bTest;
		}
		/// <summary>
		/// Parses the text with Culture and rewrites it with DateFormat. Text that cannot be parsed
		/// yields an empty string, and a FormatException raised by an invalid DateFormat is caught
		/// in the same way.
		/// </summary>
		private string FormatDate(string strDate)
		{
			DateTime dtime =	DateTime.MinValue;

			try 
			{
				dtime = DateTime.Parse(strDate, Culture);
				strDate = dtime.ToString(DateFormat,Culture);
			}
			catch (FormatException)
			{
				strDate = string.Empty;
			}
			return strDate;
		}
		/// <summary>
		/// 	Determines the cell format if it has been over-ridden on the column
		/// 	or node-item
		/// </summary>
		/// <param name="objItem">NodeItem we're calculating from</param>
		/// <param name="nColumn">Column we're calculating from</param>
		/// <returns>
		/// 	Font to use for measurement/rendering of text
		/// </returns>
		private Font GetCellFont(zalvevikNodeItem objItem, int nColumn)
		{
			Font fntFont = null;

			if(objItem.CellFormat != null)
			{
				zalvevikCellFormat objCell = objItem.GetCellFormat(nColumn);
				if(objCell != null)
					fntFont = objCell.Font;
			}

			if(fntFont == null && nColumn >= 0 && nColumn < Columns.Count)
			{
				zalvevikColumnFormat objColumn = Columns[nColumn].Format;
				if(objColumn != null)
					fntFont = objColumn.Font;
			}

			if(fntFont == null)
				fntFont = objItem.Font;

			if(fntFont == null)
				fntFont = Font;

			if(fntFont == null)
				fntFont = Parent.Font;

			return fntFont;
		}
		/// <summary>
		/// Lays out columns with the same rules as CellFromPoint, but stops after nColumn and
		/// returns the rectangle of the last visible column at or before it. Example in Scroll mode
		/// with widths 50 and 80, a pre-column of 20, a scroll of 30 and line X 0: column 1 is at X
		/// 40 with width 80. If nColumn is hidden, the previous visible column's rectangle is
		/// returned.
		/// </summary>
		protected Rectangle GetCellRect(zalvevikNodeItem objItem, Rectangle rcLine, int nXScroll, int nColumn)
		{
			int nWidth = 0;
			int nPosX = 0;
			int nPosY = 0;
			int nCol = 0;
			int nOffset = 0;
			int nColOffset = 0;
			int nLastVisibleCol = -1;

			Rectangle rcItem = rcLine;

			
			if(FillList)
			{
				nCol = Columns.Count-1;
				for(;nCol >= 0;nCol--)
					if(Columns[nCol].Visible)
					{
						nLastVisibleCol = nCol;
						break;
					}
			}
			
			if(PreColumnType != enumPreColumnType.None)
				nColOffset = PreColumnWidth;

			if(HorzScrollType == enumHorzScrollType.Scroll)
			{
				rcItem.X = 0;
				rcItem.Width = 0;
				for(nCol = 0;nCol < Columns.Count && nCol <= nColumn && rcItem.Left < rcLine.Right;nCol++)
				{
					if(Columns[nCol].Visible)
					{
						nWidth = Columns[nCol].Width;
						rcItem.X = rcLine.X+nPosX+nColOffset-nXScroll;
						rcItem.Width = nWidth;
						nPosX += nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcLine.Right - rcItem.Right);
						}
					}
				}
			}
			else
			{
				rcItem.X += nColOffset;

				for(nCol = 0;nCol < Columns.Count && nCol <= nColumn && nPosY <= rcLine.Width;nCol++)
				{
						if( (nOffset >= nXScroll) && Columns[nCol].Visible)
						{
							nWidth = Columns[nCol].Width;
							rcItem.X += nPosX;
							rcItem.Width = nWidth;
							nPosX = nWidth;
							nPosY+=nWidth;
							if(FillList && nLastVisibleCol == nCol)
							{
								rcItem.Width += Math.Max(0,rcLine.Right - rcItem.Right);
							}
						}
						else if(nOffset < nXScroll && Columns[nCol].Visible)
							nOffset++;
				}
			}
			return rcItem;
		}

		/// <summary>
		/// Returns the header strip inside m_rcBoundList, or Rectangle.Empty when no header is
		/// shown; callers then get no Contains hits. For a Schedule host, a title with no header
		/// gives Empty, and with no title the strip sits at the top regardless of DisplayHeader.
		/// For other hosts, the strip sits below any title and exists only when the header is
		/// enabled and there are columns.
		/// </summary>
		private Rectangle GetHeaderRect()
		{
			Rectangle rcHeader = m_rcBoundList;
			enumHostControl enumHost = HostControl;

			if(enumHost == enumHostControl.Schedule)
			{
				if(DisplayTitle && DisplayHeader)
				{
					rcHeader.Y += TitleHeight;
					rcHeader.Height = HeaderHeight;
				}
				else if(DisplayTitle && !DisplayHeader)
				{
					rcHeader = Rectangle.Empty;
				}
				else
				{
					rcHeader.Height = HeaderHeight;
				}
			}
			else
			{
				if (DisplayTitle)
				{
					rcHeader.Y += TitleHeight;
					rcHeader.Height -= TitleHeight;
				}
				if (DisplayHeader && Columns.Count > 0)
					rcHeader.Height =  HeaderHeight;
				else
					rcHeader = Rectangle.Empty;
			}
			return rcHeader;
		}

		/// <summary>
		/// Selection state used for display: the current row shows as unselected while its label
		/// editor is visible, multi-select uses each node's own flag, and single-select reports
		/// only the current node as selected.
		/// </summary>
		private bool GetItemSelected(zalvevikNodeItem objItem)
		{
			bool bTest = false;

			// If this is the current listitem and we're in label edit mode, ignore the selected flag
			if(m_currNodeItem == objItem && m_objEdit.Visible == true)
				bTest = false;
			else if(MultiSelect)
				bTest = objItem.Selected;
			else if(m_currNodeItem != null && m_currNodeItem == objItem)
				bTest = m_currNodeItem.Selected;

			return bTest;
		}
		/// <summary>
		/// Counts parent links up to the root node owned by this control. Example: a child of such
		/// a root gives GetLevel(child, 0), then GetLevel(root, 1), and returns 1. When the chain
		/// ends without reaching this control, the count is reduced by one and clamped at 0.
		/// </summary>
		protected int GetLevel(zalvevikNodeItem objItem, int nCount)
		{
			if(objItem == null)
				return Math.Max(0,nCount-1);
			if(objItem.Parent == null && objItem.Control == this)
				return nCount;
			return GetLevel(objItem.Parent, nCount+1);
		}
		//	Will determine the header item the mouse passed in is over, used by the sizing functions
		private int HeaderFromPoint(Point ptMousePos, int nXScroll)
		{
			int nWidth = 0;
			int nPosX = 0;
			int nPosY = 0;
			int nCol = 0;
			int nOffset = 0;
			int nColOffset = 0;
			int nLastVisibleCol = -1;

			Rectangle rcHeader = GetHeaderRect();
			Rectangle rcItem = rcHeader;
			if(!rcHeader.Contains(ptMousePos))
				return -1;
			
			if(PreColumnType != enumPreColumnType.None)
			{
				nColOffset = PreColumnWidth;
				rcItem.Width = nColOffset;
				if(rcItem.Contains(ptMousePos))
					return -1;
			}

			if(FillList)
			{
				nCol = Columns.Count-1;
				for(;nCol >= 0;nCol--)
					if(Columns[nCol].Visible)
					{
						nLastVisibleCol = nCol;
						break;
					}
			}
			
			if(HorzScrollType == enumHorzScrollType.Scroll)
			{
				rcItem.X = 0;
				rcItem.Width = 0;
				for(nCol = 0;nCol < Columns.Count && rcItem.Left < rcHeader.Right;nCol++)
				{
					if(Columns[nCol].Visible)
					{
						

						nWidth = Columns[nCol].Width;
						rcItem.X = rcHeader.X+nPosX+nColOffset-nXScroll;
						rcItem.Width = nWidth;
						nPosX += nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcHeader.Right - rcItem.Right);
						}
							
						if(rcItem.Contains(ptMousePos))
							return nCol;
					}
				}
			}
			else
			{
				rcItem.X += nColOffset;

				for(nCol = 0;nCol < Columns.Count && nPosY <= rcHeader.Width;nCol++)
				{
					if( (nOffset >= nXScroll) && Columns[nCol].Visible)
					{
						nWidth = Columns[nCol].Width;
						rcItem.X += nPosX;
						rcItem.Width = nWidth;
						nPosX = nWidth;
						nPosY+=nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcHeader.Right - rcItem.Right);
						}

						if(rcItem.Contains(ptMousePos))
							return nCol;
					}
					else if(nOffset < nXScroll && Columns[nCol].Visible)
						nOffset++;
				}
			}
			return -1;
		}
		/// <summary>
		/// True only if the node's whole line ends within the items height, measured from
		/// m_topNodeItem. Example: height 100 and 30-pixel lines means the fourth line ends at 120,
		/// so it counts as outside even though part of it is drawn.
		/// </summary>
		private bool IsNodeItemInViewport(Graphics GP, zalvevikNodeItem objNode)
		{
			if(m_topNodeItem == null)
				return false;
			int nOffset = 0;
			int nLineHeight = 0;
			Rectangle rcItems = GetListItemsRectangle();
			Rectangle rcItem = rcItems;
			for(zalvevikNodeItem objNodeItem = m_topNodeItem; nOffset <= rcItems.Height && objNodeItem != null;objNodeItem = objNodeItem.NextVisibleNode() )
			{
				nLineHeight = LineItemHeight(GP,objNodeItem);
				rcItem.Height = nLineHeight;
				rcItem.Offset(0,nLineHeight);
				nOffset += nLineHeight;
				if(objNode == objNodeItem && nOffset <= rcItems.Height)
					return true;
			}
			return false;
		}
		//	Checks to see if the zalvevikCellFormat holds an Image index and if imagelist exists
		private bool IsImageDefined(zalvevikCellFormat objFormat)
		{
			bool bDefined = false;
			if(objFormat != null)
				if(ImageList != null)
					if(objFormat.ImageIndex >= 0 && objFormat.ImageIndex < ImageList.Images.Count)
						bDefined = true;
			return bDefined;
		}
		/// <summary>
		/// Tests the resize strip, which is SystemInformation.DragSize wide and centred on each
		/// column's right edge; columns with LockWidth have no strip. On a hit it returns true,
		/// puts the column's bottom-right corner in ptStartDrag, and sets nDragColumn. Example:
		/// with a drag width of 4, the strip runs from 2 pixels left to 2 pixels right of the edge.
		/// </summary>
		private bool MouseInHeaderSizer(Point ptMousePos, int nXScroll, 
										ref Point ptStartDrag, ref int nDragColumn)
		{
			int nWidth = 0;
			int nPosX = 0;
			int nPosY = 0;
			int nCol = 0;
			int nOffset = 0;
			int nColOffset = 0;
			int nLastVisibleCol = -1;
			bool bTest = false;

			Rectangle rcHeader = GetHeaderRect();
			Rectangle rcItem = rcHeader;
			Rectangle rcDrag = Rectangle.Empty;

			// ptStartDrag is cleared first, so a miss always returns Point.Empty.
			ptStartDrag = Point.Empty;
			Size sizeDrag = SystemInformation.DragSize;

			if(!rcHeader.Contains(ptMousePos))
				return false;
			
			if(PreColumnType != enumPreColumnType.None)
			{
				nColOffset = PreColumnWidth;
				rcItem.Width = nColOffset;
				if(rcItem.Contains(ptMousePos))
					bTest = false;
			}

			if(FillList)
			{
				nCol = Columns.Count-1;
				for(;nCol >= 0;nCol--)
					if(Columns[nCol].Visible)
					{
						nLastVisibleCol = nCol;
						break;
					}
			}

			if(HorzScrollType == enumHorzScrollType.Scroll)
			{
				rcItem.X = 0;
				rcItem.Width = 0;
				for(nCol = 0;nCol < Columns.Count && rcItem.Left < rcHeader.Right;nCol++)
				{
					if(Columns[nCol].Visible)
					{
						nWidth = Columns[nCol].Width;
						rcItem.X = rcHeader.X+nPosX+nColOffset-nXScroll;
						rcItem.Width = nWidth;
						nPosX += nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcHeader.Right - rcItem.Right);
						}

						//	this creates a small rectangle between the headers allowing them to be
						//	resized on the fly
						rcDrag = rcItem;
						rcDrag.X = rcDrag.Right - sizeDrag.Width/2;
						rcDrag.Width =  sizeDrag.Width;
							
						// The strip is tested before the cell body, so the edge zone, including
						// the first pixels of the next column, resizes the column on the left.
						if (Columns[nCol].LockWidth == false && rcDrag.Contains(ptMousePos))
						{
							ptStartDrag.X = rcItem.Right;
							ptStartDrag.Y = rcItem.Bottom;
							nDragColumn = nCol;
							bTest = true;
							break;
						}
						else if(rcItem.Contains(ptMousePos))
						{
							nDragColumn = nCol;
						}
					}
				}
			}
			else
			{
				rcItem.X += nColOffset;

				for(nCol = 0;nCol < Columns.Count && nPosY <= rcHeader.Width;nCol++)
				{
					if( (nOffset >= nXScroll) && Columns[nCol].Visible)
					{
						zalvevikColumnItem objCol = Columns[nCol];
						nWidth = objCol.Width;
						rcItem.X += nPosX;
						rcItem.Width = nWidth;
						nPosX = nWidth;
						nPosY+=nWidth;
						if(FillList && nLastVisibleCol == nCol)
						{
							rcItem.Width += Math.Max(0,rcHeader.Right - rcItem.Right);
						}

						//	this creates a small rectangle between the headers allowing them to be
						//	resized on the fly
						rcDrag = rcItem;
						rcDrag.X = rcDrag.Right - sizeDrag.Width/2;
						rcDrag.Width =  sizeDrag.Width;
							
						if (objCol != null && (objCol.LockWidth) == false && rcDrag.Contains(ptMousePos))
						{
							ptStartDrag.X = rcItem.Right;
							ptStartDrag.Y = rcItem.Bottom;
							nDragColumn = nCol;
							bTest = true;
							break;
						}
						else if(rcItem.Contains(ptMousePos))
						{
							nDragColumn = nCol;
						}
					}
					else if(nOffset < nXScroll && Columns[nCol].Visible)
						nOffset++;
				}
			}
			return bTest;
		}
		//	Calculates whether the mouse passed in is over the lines that allows the user to
		//	dynamically resize heights
		private bool MouseInLineSizer(Point ptMousePos, ref Rectangle rcItem,
									ref zalvevikNodeItem objNodeItem)
		{
			Rectangle rcSizer = Rectangle.Empty;
			
			objNodeItem = NodeFromPoint(ptMousePos, ref rcItem);
			Graphics GP = null;

			if(objNodeItem == null)
				return false;	
            // Locked line heights disable the sizer entirely.
            if (LockLineHeight)
				return false;
			rcSizer = rcItem;

			// Near the top edge, the boundary belongs to the line above, so the node and rectangle
			// move back one visible line. The first node has nothing above it and is excluded.
			if(ptMousePos.Y - rcItem.Y >= 0 &&
				ptMousePos.Y - rcItem.Y <= SystemInformation.DragSize.Height/2 && 
				(objNodeItem != FindFirstNode()))
			{
				GP = CreateGraphics();
				objNodeItem = objNodeItem.PrevVisibleNode();
				rcSizer.Y = rcSizer.Y - SystemInformation.DragSize.Height/2;
				rcItem.Height = LineItemHeight(GP,objNodeItem);
				rcItem.Y -= rcItem.Height;
				GP.Dispose();GP=null;
			}
			else
				rcSizer.Y = rcSizer.Y + (rcSizer.Height - SystemInformation.DragSize.Height/2);
			rcSizer.Height = SystemInformation.DragSize.Height;

			return rcSizer.Contains(ptMousePos);
		}
		/// <summary>
		/// Draws the horizontal resize guide with XOR in screen coordinates from ptPoint to the
		/// items area's right edge. It first redraws the line at m_ptLastPoint to erase it, unless
		/// that point is empty. This method does not store ptPoint, so erasing on the next call
		/// depends on m_ptLastPoint being updated.
		/// </summary>
		private void PaintHorzReversibleLine(Point ptPoint)
		{
			Point ptLeftMost = Point.Empty;
			Point ptRightMost = Point.Empty;
		
			if(!m_ptLastPoint.IsEmpty)
			{
				ptLeftMost=ptRightMost=m_ptLastPoint;
				Rectangle rcMembers =  GetListItemsRectangle();
				ptRightMost.X = rcMembers.Right;

				// DrawReversibleLine works in screen coordinates, so the client points are
				// converted first.
				ptLeftMost = PointToScreen(ptLeftMost);
				ptRightMost = PointToScreen(ptRightMost);

				ControlPaint.DrawReversibleLine(ptLeftMost, ptRightMost, SystemColors.ControlDarkDark);

			}
			ptRightMost = ptLeftMost = ptPoint;
			ptRightMost.X= GetListItemsRectangle().Right;
			
			ptLeftMost = PointToScreen(ptLeftMost);
			ptRightMost = PointToScreen(ptRightMost);

			ControlPaint.DrawReversibleLine(ptLeftMost, ptRightMost, SystemColors.ControlDarkDark);
		}
		/// <summary>
		/// Vertical counterpart used for column resizing: it erases the guide at m_ptLastPoint,
		/// then draws from ptPoint down to the bottom of m_rcBoundList.
		/// </summary>
		private void PaintVertReversibleLine(Point ptPoint)
		{
			Point ptTopMost = Point.Empty;
			Point ptBottomMost = Point.Empty;

			if(!m_ptLastPoint.IsEmpty)
			{
				ptTopMost=ptBottomMost=m_ptLastPoint;
				ptBottomMost.Y = m_rcBoundList.Bottom;

				ptTopMost = PointToScreen(ptTopMost);
				ptBottomMost = PointToScreen(ptBottomMost);

				ControlPaint.DrawReversibleLine(ptTopMost, ptBottomMost, SystemColors.ControlDarkDark);
			}
			ptBottomMost = ptTopMost = ptPoint;
			
			ptBottomMost.Y = m_rcBoundList.Bottom;

			ptTopMost = PointToScreen(ptTopMost);
			ptBottomMost = PointToScreen(ptBottomMost);

			ControlPaint.DrawReversibleLine(ptTopMost, ptBottomMost, SystemColors.ControlDarkDark);
		}
		private void PrepLabelEdit(zalvevikNodeItem objItem, Rectangle rcCell)
		{

		}
		#endregion
	}
}
