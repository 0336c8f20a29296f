/*
 * Turns raw mouse input into list and tree actions, and stores the appearance and layout settings
 * that the painting reads. OnMouseDown decides what a press means: a column-width drag, a
 * row-height drag, a header press that may lead to a sort, or a node press that toggles expansion,
 * flips a boolean cell or changes the selection. OnMouseMove updates the guide line and hover
 * feedback while a drag is under way, and OnMouseUp commits the resize, runs the sort or opens the
 * inline editor. All three share state in fields, chiefly m_enumDragStatus, m_ptLastPoint,
 * m_nDelta, m_objSortColumn, m_startDragOutItem, m_ptDragPoint and m_bFirstClick. They rely on the
 * order press, moves, release: the press sets the state, moves add to it, and the release uses it
 * and then resets it. The property setters store a value and repaint, most of them only when the
 * value actually changes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Zalvevik.WinControl;
using Zalvevik;

namespace Zalvevik.WinControl
{
    public partial class ZalvevikListControl : zalvevikControl
    {
        #region Methods - OnMouseDown
        /// <summary>
        /// Tests the press point in a fixed order: header sizer, header cell, row sizer, then node
        /// content. Only the left button changes focus, the drag state, the selection or the
        /// current node. Other buttons run the same hit tests but only raise HeaderClick or
        /// NodeClick.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            // An open inline editor is written back to its node before anything else. A press
            // anywhere in the control therefore ends the edit and keeps the typed text.
            if(m_objEdit.Visible && m_currNodeItem != null)
            {
                WriteBackText(m_currNodeItem);
                m_objEdit.Visible = false;
            }

            // Presses outside m_rcBoundList get only the base handling. No drag, selection, sort
            // or click event starts from them.
            if(m_rcBoundList.Contains(e.X, e.Y) == false) 
            {
                base.OnMouseDown(e);
                return;
            }

            // nCol stays -1 when no header or cell is hit. bDoColumnClick turns false when an
            // expand box or a boolean cell takes the press, and that later stops the selection
            // from changing.
            zalvevikNodeItem objNode = null;
            Rectangle rcCellLine = Rectangle.Empty, rcCell = Rectangle.Empty;
            int nCol = -1;
            Point p = new Point(e.X, e.Y), 
                pt = Point.Empty;
            bool bDrag = false, bDragLine = false, 
                bDoColumnClick = true;

            if(e.Button == MouseButtons.Left)
            {
                if(this.Focused == false)
                {
                    // A left press takes the focus, so the control receives the keyboard input
                    // that follows.
                    this.Focus();
                }

                // The pending sort column is cleared on every left press and set again only when
                // this press lands on a sortable header. OnMouseUp sorts only if the release is on
                // that same column, so pressing one header and releasing on another does not sort.
                m_objSortColumn = null;

                // HeaderFromPoint uses the horizontal scroll value m_nHorzValue and returns -1
                // when the point is on no header. Header hit tests count only when the title or
                // the headers are shown.
                nCol = this.HeaderFromPoint(p, this.m_nHorzValue);
                if(nCol != -1 && (this.DisplayTitle || this.DisplayHeader))
                {
                    // MouseInHeaderSizer writes the guide-line point into pt and the index of the
                    // column being resized directly into m_nDragColumn. OnMouseUp later uses that
                    // index to apply the new width.
                    bDrag = this.MouseInHeaderSizer(p, this.m_nHorzValue, ref pt, ref this.m_nDragColumn);
                    if (bDrag)
                    {
                        // mouse in a header sizer
                        this.PaintVertReversibleLine(pt);
                        // Setting Header as the drag status sends the following moves and the
                        // release into the column-resize branches. m_ptLastPoint holds the guide
                        // position those branches measure movement from.
                        this.m_enumDragStatus = enumDragStatus.Header;
                        this.m_ptLastPoint = pt;
                        // The current cursor is saved so that OnMouseUp can restore it after the
                        // split cursor shown during the drag.
                        this.m_tmpCursor = this.Cursor;
                        Cursor.Current = Cursors.VSplit;
                    }
                    else
                    {
                        this.m_enumDragStatus = enumDragStatus.None;

                        // The header is drawn in its Down state and HeaderClick is raised through
                        // the reused m_eventColumnArgs instance, carrying the column index and the
                        // button.
                        this.SetColumnHeader(nCol, enumColHeaderStatus.Down);
                        m_eventColumnArgs.Column = nCol;
                        m_eventColumnArgs.Button = e.Button;
                        this.OnHeaderClick(m_eventColumnArgs);

                        if(Columns[nCol].Sortable)
                            this.m_objSortColumn = Columns[nCol];
                    }
                }
                else
                {
                    // not in a header, so check for inline sizer
                    bDragLine = this.MouseInLineSizer(p, 
                            ref rcCellLine, ref objNode);
                    // A row can be resized only if neither the node (LockHeight) nor the whole
                    // control (LockLineHeight) locks its height. A press on a locked row's sizer
                    // falls through and is handled as an ordinary node press.
                    if(bDragLine == true && !objNode.LockHeight && !this.LockLineHeight)
                    {
                        // mouse in a line sizer
                        pt = new Point(this.GetListItemsRectangle().X + (this.PreColumnType == enumPreColumnType.None ? 0 : this.PreColumnWidth), rcCellLine.Bottom);
                        PaintHorzReversibleLine(pt);
                        this.m_enumDragStatus = enumDragStatus.LineItem;
                        this.m_ptLastPoint = pt;
                        // The row's top is kept so that OnMouseMove can stop the guide from rising
                        // closer than MIN_LINEHEIGHT to it. m_dragNodeItem is the node whose
                        // HeightOffset the release changes.
                        this.m_nDragOffset = rcCellLine.Y;
                        this.m_dragNodeItem = objNode;
                        this.m_tmpCursor = Cursor;
                        Cursor.Current = Cursors.SizeNS;
                    }
                    else
                    {
                        // No row drag starts, so a press on a locked row's sizer counts as a
                        // node press for the selection below.
                        bDragLine = false;
                        if(objNode != null)
                        {							
                            this.m_enumDragStatus = enumDragStatus.None;
                            // Pressing a node other than the current one clears m_bFirstClick, so
                            // this release cannot open the editor. Trace: a first press on node A
                            // clears the flag, and the release sets it. A second press on A, now
                            // current, keeps it set, so that release can start a label edit.
                            if(objNode != m_currNodeItem)
                                m_bFirstClick = false;

                            // Column layout applies only to non-header rows when headers are shown
                            // and columns exist. Header rows, and lists without a column layout,
                            // test against the whole line instead.
                            if(this.DisplayHeader == true && this.Columns.Count > 0 && objNode.Header == false)
                            {
                                // The rectangle of column 0 is used for the expand-box test.
                                rcCell = this.GetCellRect(objNode, rcCellLine, this.m_nHorzValue, 0);

                                // When the body is visible, HeightOffset is taken off the height
                                // so the hit area is the top part of the row only. For example, a
                                // 40-pixel row with an offset of 20 is tested as 20 pixels high.
                                if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                    rcCell.Height -= objNode.HeightOffset;

                                // CheckPlusMinus returns true when the point hits the node's
                                // expand box. The press then counts as used and selection is
                                // skipped.
                                if(objNode.Nodes.Count > 0)
                                    bDoColumnClick = !(this.CheckPlusMinus(objNode, rcCell, p, true));

                                // CellFromPoint replaces rcCell with the cell under the point and
                                // returns its column, or -1. The height has to be trimmed again
                                // because rcCell was overwritten.
                                nCol = this.CellFromPoint(objNode, rcCellLine, 
                                    this.m_nHorzValue, p, ref rcCell);

                                if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                    rcCell.Height -= objNode.HeightOffset;

                                // For a Boolean column, ChangeBooleanCell returns true when the
                                // press hit its check area. The press then counts as used, as with
                                // the expand box.
                                if(nCol >= 0 && this.Columns[nCol].DataType == enumDataType.Boolean)
                                    bDoColumnClick = !(this.ChangeBooleanCell(objNode, 
                                        nCol, rcCell, p));
                            }
                            else if(objNode.Header == true)
                            {
                                if(this.PreColumnType != enumPreColumnType.None)
                                {
                                    // The line rectangle is narrowed past the pre column. For
                                    // example, a line at X 0 with width 300 and PreColumnWidth 20
                                    // becomes X 20 with width 280.
                                    rcCellLine.Offset(this.PreColumnWidth, 0);
                                    rcCellLine.Width -= this.PreColumnWidth;
                                }

                                if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                    rcCellLine.Height -= objNode.HeightOffset;

                                if(objNode.Nodes.Count > 0)
                                    bDoColumnClick = !(this.CheckPlusMinus(objNode, 
                                        rcCellLine, p, true));
                            }
                            else
                            {
                                if(this.PreColumnType != enumPreColumnType.None)
                                {
                                    rcCellLine.Offset(this.PreColumnWidth, 0);
                                    rcCellLine.Width -= this.PreColumnWidth;
                                }

                                if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                    rcCellLine.Height -= objNode.HeightOffset;

                                if(objNode.Nodes.Count > 0)
                                    bDoColumnClick = !(this.CheckPlusMinus(objNode, rcCellLine, p, true));
                            }							
                        }						
                    }
                    // NodeClick is raised for every left press outside the headers, including
                    // presses on a row sizer. Item is null when no node is under the point.
                    this.m_eventNodeClickArgs.Button = e.Button;
                    this.m_eventNodeClickArgs.Column = nCol;
                    this.m_eventNodeClickArgs.Item = objNode;
                    
                    this.OnNodeClick(this.m_eventNodeClickArgs);
                }
                // The selection changes only when a node was hit, no resize drag started and no
                // expand box or boolean cell took the press.
                if(objNode != null && bDrag == false && bDragLine == false &&
                    bDoColumnClick != false)
                {
                    this.m_bIsSelectedByUser = false;
					// The pressed node and point are recorded as a possible drag-out. OnMouseMove
					// starts the drag once the pointer has moved at least 2 pixels from here.
					this.m_startDragOutItem = objNode;
					this.m_ptDragPoint = p;

                    if(this.MultiSelect == true)
                    {
                        // ModifierKeys is compared exactly. Any other combination, such as Alt
                        // with Control, takes the default branch and becomes a plain single
                        // selection.
                        Keys modifierKeys = ModifierKeys;
                        switch(modifierKeys)
                        {
                            case(Keys.Control):
                                // Control toggles only this node and makes it the anchor for a
                                // later Shift press.
                                objNode.Selected = !objNode.Selected;
                                this.m_nStartSelectIndex = this.GetIndexFromNode(objNode);
                                m_bSelectedNodes = true;
                                break;
                            case(Keys.Shift):
                            case(Keys.Shift | Keys.Control):
                                // Shift alone clears the selection before the range is applied,
                                // while Shift plus Control adds the range to the existing
                                // selection. Without an anchor, the index of the current node is
                                // used.
                                if(modifierKeys == Keys.Shift)
                                    this.UnselectNodes();
                                if(m_nStartSelectIndex < 0)
                                    this.m_nStartSelectIndex = 
                                        GetIndexFromNode(m_currNodeItem);

                                // Walks through the visible nodes from the anchor toward the
                                // clicked node, selecting each one, and stops at the clicked node
                                // or at null. For example, anchor 2 and clicked node 5 select 2, 3
                                // and 4 here, and 5 on the line after the loop.
                                if(this.m_nStartSelectIndex > this.GetIndexFromNode(objNode))
                                {
                                    for(zalvevikNodeItem tmpNode = 
                                        GetNodeFromIndex(m_nStartSelectIndex); 
                                        tmpNode != objNode && tmpNode != null;
                                        tmpNode = tmpNode.PrevVisibleNode())
                                        tmpNode.Selected = true;
                                }
                                else
                                {
                                    for(zalvevikNodeItem tmpNode = 
                                            GetNodeFromIndex(m_nStartSelectIndex); 
                                        tmpNode != objNode && tmpNode != null;
                                        tmpNode = tmpNode.NextVisibleNode())
                                        tmpNode.Selected = true;
                                }
                                objNode.Selected = true;
                                this.m_bSelectedNodes = true;
                                break;
                            default:
                                // A plain click leaves only this node selected and clears the
                                // anchor, the start node and the selection direction.
                                this.UnselectNodes();
                                objNode.Selected = true;
                                this.m_nStartSelectIndex = -1;
                                this.m_startNodeItem = null;
                                this.m_enumSelDirection = enumSelDirection.None;
                                break;
                        }
                    }
                    else
                    {
                        this.UnselectNodes();
                        objNode.Selected = true;
                        this.m_nStartSelectIndex = -1;
                        this.m_startNodeItem = null;
                        this.m_enumSelDirection = enumSelDirection.None;
                    }
                    if(bDoColumnClick == true)
                        this.SetCurrentNodeItem(objNode);
                    // m_bIsSelectedByUser stays false while the selection is rewritten here and
                    // becomes true again only after the repaint is requested.
                    Invalidate();
                    m_bIsSelectedByUser = true;
                }
                else
				{
					// A press that did not select anything clears the drag-out candidate. The
					// point (-1, -1) is the "none pending" value that OnMouseMove checks.
					this.m_startDragOutItem = null;
					this.m_ptDragPoint = new Point(-1 , -1);
				}
            }
            else
            {
                // For buttons other than the left one, a header press raises HeaderClick unless it
                // is on a sizer. There is no focus change, no sort column and no drag status.
                nCol = this.HeaderFromPoint(p, this.m_nHorzValue);
                if(nCol != -1 && (this.DisplayTitle || this.DisplayHeader))
                {
                    bDrag = this.MouseInHeaderSizer(p, this.m_nHorzValue, 
                        ref pt, ref this.m_nDragColumn);
                    if (bDrag == false)
                    {
                        this.m_eventColumnArgs.Column = nCol;
                        this.m_eventColumnArgs.Button = e.Button;
                        this.OnHeaderClick(this.m_eventColumnArgs);
                    }
                }
                else
                {
                    // not in a header, so check for inline sizer
                    bDragLine = this.MouseInLineSizer(p, 
                            ref rcCellLine, 
                            ref objNode);
                    // A press on a row sizer with another button is not treated as a node press,
                    // but NodeClick is still raised below with the values found so far.
                    if((bDragLine == false) && (objNode != null))
                    {
                        if(DisplayHeader == true && this.Columns.Count > 0 && 
                            objNode.Header == false)
                        {
                            rcCell = GetCellRect(objNode, rcCellLine, m_nHorzValue, 0);

                            if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                rcCell.Height -= objNode.HeightOffset;

                            if(objNode.Nodes.Count > 0)
                                bDoColumnClick = !(CheckPlusMinus(objNode, rcCell, 
                                    p, false));
                            nCol = CellFromPoint(objNode, rcCellLine, 
                                m_nHorzValue, p, ref rcCell);

                            if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                rcCell.Height -= objNode.HeightOffset;
                        }
                        else if(objNode.Header)
                        {
                            if(PreColumnType != enumPreColumnType.None)
                            {
                                rcCellLine.Offset(PreColumnWidth, 0);
                                rcCellLine.Width -= PreColumnWidth;
                            }

                            if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                rcCellLine.Height -= objNode.HeightOffset;

                            if(objNode.Nodes.Count > 0)
                                bDoColumnClick = !(CheckPlusMinus(objNode, 
                                    rcCellLine, p, false));
                        }
                        else
                        {
                            if(PreColumnType != enumPreColumnType.None)
                            {
                                rcCellLine.Offset(PreColumnWidth, 0);
                                rcCellLine.Width -= PreColumnWidth;
                            }

                            if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                rcCellLine.Height -= objNode.HeightOffset;

                            if(objNode.Nodes.Count > 0)
                                bDoColumnClick = !(CheckPlusMinus(objNode, 
                                    rcCellLine, p, false));
                        }						
                    }

                    // NodeClick reports the actual button and the column found by CellFromPoint,
                    // or -1.
                    m_eventNodeClickArgs.Button = e.Button;
                    m_eventNodeClickArgs.Column = nCol;
                    m_eventNodeClickArgs.Item = objNode;

                    OnNodeClick(m_eventNodeClickArgs);
                }
            }
            // The base handler runs on every path that gets past the bounds check.
            base.OnMouseDown(e);
        }
        #endregion
        #region Methods - OnMouseMove
        /// <summary>
        /// Uses the drag status set by OnMouseDown to move the resize guides while the left button
        /// is held. It also handles the drag-out threshold and, with no button held, the hover
        /// cursor, the header hover state and ListMouseOver.
        /// </summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            // is it's not in our control then we let it go
            if(m_rcBoundList.Contains(e.X, e.Y) == false)
            {
                base.OnMouseMove(e);
                return;
            }

            Point p = new Point(e.X, e.Y), pt = Point.Empty;
            int nHeader = -1;
            bool bResize = false;
            Rectangle rcLine = Rectangle.Empty, rcCell = Rectangle.Empty;
            zalvevikNodeItem objNode = null;


            // The test uses a bit mask, so the left-button branch also runs when other buttons are
            // held together with it.
            if((e.Button & MouseButtons.Left) == MouseButtons.Left)
            {
                // check if we are inside a mouse down
                switch(m_enumDragStatus)
                {
                    case(enumDragStatus.Header):
                        // The vertical guide keeps its Y and follows the mouse in X. m_nDelta adds
                        // up the total sideways movement since the press. For example, a press at
                        // x 100 then moves to 130 and 120 gives deltas of 30 and then 20.
                        p.Y = this.m_ptLastPoint.Y;
                        this.m_nDelta += p.X - this.m_ptLastPoint.X;
                        PaintVertReversibleLine(p);
                        this.m_ptLastPoint.X = p.X;
                        break;
                    case(enumDragStatus.LineItem):
                        // The row guide is kept at least MIN_LINEHEIGHT below the row's top. The
                        // delta is measured from the clamped position, so the row cannot be
                        // dragged shorter than that limit.
                        if(e.Y <= m_nDragOffset + MIN_LINEHEIGHT)
                            p.Y = m_nDragOffset + MIN_LINEHEIGHT;
                        m_nDelta += p.Y - m_ptLastPoint.Y;
                        this.PaintHorzReversibleLine(new Point(m_ptLastPoint.X, p.Y));
                        this.m_ptLastPoint.Y = p.Y;
                        break;
                    case(enumDragStatus.None):
                        // With no drag active, the header pressed earlier (m_nMouseColHeader)
                        // stays drawn as Down only while the pointer is over it, and goes back to
                        // None when the pointer leaves. On a sizer neither state is set.
                        bResize = this.MouseInHeaderSizer(p, m_nHorzValue, 
                            ref pt,
                            ref nHeader);
                        if(bResize == false)
                            if(nHeader == m_nMouseColHeader)
                                SetColumnHeader(nHeader, 
                                    enumColHeaderStatus.Down);
                            else
                                SetColumnHeader(m_nMouseColHeader, 
                                enumColHeaderStatus.None);
                        break;
                }
                // Drag-out fires once the pointer has moved at least 2 pixels on either axis from
                // the press point. Resetting the point to (-1, -1) stops it firing again until the
                // next press records a new point.
                if(m_startDragOutItem != null && 
                    (Math.Abs(e.X - m_ptDragPoint.X) >= 2 || 
                    Math.Abs(e.Y - m_ptDragPoint.Y) >= 2) && 
                    m_ptDragPoint.X != -1 && m_ptDragPoint.Y != -1)
                {
                    this.FireDragOut(m_startDragOutItem);
                    m_ptDragPoint = new Point(-1, -1);
                }
            }
            else
            {
                // Hover handling: the cursor is saved before it may be replaced, and a later move
                // over a non-sizer row restores it.
                this.m_tmpCursor = Cursor;
                if(this.GetHeaderRect().Contains(p))
                {
                    // Over the header area, a column boundary shows the split cursor. The header
                    // under the pointer, or -1, gets the Over state.
                    bResize = this.MouseInHeaderSizer(p, this.m_nHorzValue, ref pt, 
                        ref nHeader);
                    if(bResize)
                    {
                        Cursor.Current = Cursors.VSplit;
                    }
                    this.SetColumnHeader(nHeader, enumColHeaderStatus.Over);
                }
                else
                {
                    // Outside the header area the hover state is cleared, and the row under the
                    // pointer is looked up for the row-sizer cursor.
                    SetColumnHeader(-1, enumColHeaderStatus.None);
                    objNode = NodeFromPoint(p, ref rcCell);
                    if(objNode != null)
                    {
                        bResize = MouseInLineSizer(p, ref rcLine, ref objNode);
                        if(bResize == true)
                        {
                            // The row-resize cursor appears only when neither the node nor the
                            // control locks the height. Otherwise the saved cursor is put back.
                            if(objNode != null && bResize != false && !objNode.LockHeight && !LockLineHeight)
                                Cursor.Current = Cursors.SizeNS;
                            else
                                Cursor = m_tmpCursor;							
                        }
                        else
                        {
                            // CellFromPoint takes the row rectangle from NodeFromPoint and writes
                            // the hit cell into rcLine. ListMouseOver is raised on every move over
                            // a cell, not only when the cell changes.
                            int nCol = this.CellFromPoint(objNode, rcCell, m_nHorzValue, p, ref rcLine);

                            if(nCol != -1)
                            {
                                this.m_eventListMouseOverArgs.Column = nCol;
                                this.m_eventListMouseOverArgs.Item = objNode;

                                OnListMouseOver(this.m_eventListMouseOverArgs);
                            }							
                        }
                    }
                }
            }
            base.OnMouseMove(e);
        }
        #endregion

        #region Methods - OnMouseUp
        /// <summary>
        /// Finishes what OnMouseDown started. It commits a column or row resize, runs a header sort
        /// when the release is on the pressed sortable header, or opens the inline editor on a
        /// second click over the current node's text. At the end it always resets the drag state.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            Point p = new Point(e.X, e.Y);
            Rectangle rcCell = Rectangle.Empty, pt = Rectangle.Empty;
            zalvevikNodeItem objNode = null;
            string strCellText = string.Empty;
            int nCol =-1, nLevelWidth = 0;
            Graphics g = null;
            
            // check for a header dragging
            if(m_enumDragStatus == enumDragStatus.Header)
            {
                // The final horizontal step is added, and the guide is painted once more at the
                // release point. The width becomes max(5, width + delta). For example, width 80
                // with delta -90 gives 5, and with delta 25 gives 105.
                p.Y = this.m_ptLastPoint.Y;
                this.m_nDelta += p.X - this.m_ptLastPoint.X;
                this.m_ptLastPoint = Point.Empty;
                PaintVertReversibleLine(p);
                if(this.m_nDragColumn >= 0 && 
                    this.m_nDragColumn < this.Columns.Count)
                    Columns[m_nDragColumn].Width = Math.Max(MIN_COLUMNWIDTH, 
                        Columns[m_nDragColumn].Width + m_nDelta);
                Cursor = m_tmpCursor;
                Invalidate();
            }
            else if(m_enumDragStatus == enumDragStatus.LineItem)
            {
                // The row guide is painted at its last position, and the height changes only when
                // the total movement is more than 1 pixel. A press on the sizer without dragging
                // therefore changes nothing. A delta of 15 adds 15 to the node's HeightOffset and
                // raises ItemLineHeightChanged.
                p = this.m_ptLastPoint;
                this.m_ptLastPoint = Point.Empty;
                PaintHorzReversibleLine(p);
                Cursor = m_tmpCursor;
                if(Math.Abs(m_nDelta) > 1)
                {
                    m_dragNodeItem.HeightOffset += m_nDelta;
                    OnItemLineHeightChanged(EventArgs.Empty);
                }
                Invalidate();
            }
            else // check for a sorting needed
            {
                // A sort needs the release to be inside the header area, on a sortable column that
                // is also the one recorded at the press.
                if(GetHeaderRect().Contains(p))
                {
                    nCol = HeaderFromPoint(p, m_nHorzValue);
                    if(nCol != -1)
                    {
                        if(DisplayTitle || DisplayHeader)
                        {
                            if(Columns[nCol].Sortable && Columns[nCol] == m_objSortColumn)
                            {
                                // AllowSort is set from Sortable, so it starts true here. The
                                // column list holds only the clicked index. BeforeColumnSort
                                // handlers can cancel the sort or replace the array, and Sort and
                                // AfterColumnSort use whatever array is left.
                                this.m_eventBeforeColumnSortArgs.AllowSort = Columns[nCol].Sortable;
                                this.m_eventBeforeColumnSortArgs.Columns = new int[]{nCol};
                                // Clicking the column that is already sorted reverses the
                                // direction, and a different column keeps the current direction.
                                // The reversal happens before the event, so it remains even if a
                                // handler cancels the sort.
                                if(this.SortColumn == nCol && this.Sorted)
                                {
                                    this.SortDirection =
                                        (this.SortDirection == enumSortDirection.Acending ? enumSortDirection.Descending :
                                        enumSortDirection.Acending);
                                }
                                OnBeforeColumnSort(this.m_eventBeforeColumnSortArgs);
                                if(this.m_eventBeforeColumnSortArgs.AllowSort)
                                {
                                    Sort(m_eventBeforeColumnSortArgs.Columns);
                                    this.m_eventAfterColumnSortArgs.Columns = 
                                        m_eventBeforeColumnSortArgs.Columns;
                                    OnAfterColumnSort(m_eventAfterColumnSortArgs);
                                }
                            }
                        }
                    }
                }
                else if(!MouseInLineSizer(p, ref rcCell, ref objNode))
                {
                    if(objNode != null)
                    {
                        nCol = CellFromPoint(objNode, rcCell, m_nHorzValue, p, ref pt);
                        // Editing needs LabelEdit, the released node being the current node, and
                        // m_bFirstClick set by an earlier release, so the node must be clicked a
                        // second time.
                        if((m_bFirstClick) && (LabelEdit) && 
                            m_currNodeItem == objNode && objNode != null)
                        {
                            // Whole-line text (no columns, headers hidden, or a header row): the
                            // edit rectangle starts at the line, moves right by the GetLevel value
                            // times 8, then 14 more for a node with children or one below the top
                            // level. For example, level 2 with children gives 16 + 14 = 30 pixels.
                            // The width is then set to the measured text width plus 2, so the
                            // click must land on the text itself.
                            if(Columns.Count == 0 || !DisplayHeader || objNode.Header)
                            {
                                // The Graphics object is used only to measure text and is disposed
                                // as soon as the rectangle has been tested.
                                g = CreateGraphics();

                                nLevelWidth = GetLevel(objNode, 0);
                                pt = rcCell;
                                if(nLevelWidth != 0)
                                {
                                    pt.Offset(nLevelWidth * 8, 0);
                                    pt.Width -= nLevelWidth * 8;
                                }

                                if(objNode.Nodes.Count > 0)
                                {
                                    pt.Offset(14, 0);
                                    pt.Width -= 14;
                                }
                                else if(nLevelWidth != 0)
                                {
                                    pt.Offset(14, 0);
                                    pt.Width -= 14;
                                }

                                if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                    pt.Height -= objNode.HeightOffset;

                                strCellText = objNode.Text;
                                SizeF sizeText = g.MeasureString(strCellText, 
                                    GetCellFont(objNode, 0));
                                pt.Width = (int)sizeText.Width + 2;
                                if(pt.Contains(p))
                                    this.PrepLabelEdit(objNode, pt);
                                g.Dispose();
                                g = null;
                            }
                            else if(nCol == 0 && Columns[nCol].DataType != enumDataType.Boolean)
                            {
                                g = CreateGraphics();

                                nLevelWidth = GetLevel(objNode, 0);
                                if(nLevelWidth != 0)
                                {
                                    pt.Offset(nLevelWidth * 8, 0);
                                    pt.Width -= nLevelWidth * 8;
                                }

                                if(objNode.Nodes.Count > 0)
                                {
                                    pt.Offset(14, 0);
                                    pt.Width -= 14;
                                }
                                else if(nLevelWidth != 0)
                                {
                                    pt.Offset(14, 0);
                                    pt.Width -= 14;
                                }

                                strCellText = objNode.GetCellText(0);
                                pt.Width = Math.Min(pt.Width, (int)g.MeasureString(strCellText,
                                    GetCellFont(objNode, 0)).Width);

                                if(objNode.BodyVisible && objNode.HeightOffset > 0)
                                    pt.Height -= objNode.HeightOffset;

                                if(pt.Contains(p))
                                    PrepLabelEdit(objNode, pt);
                                g.Dispose();
                                g = null;
                            }
                        }
                        // Any release over a node sets m_bFirstClick, so the next release on that
                        // same node can start an edit unless a press on another node clears it.
                        this.m_bFirstClick = true;
                    }
                }
            }
            // The delta, drag status, pending sort column and drag-out candidate are cleared on
            // every release, so the next press always starts from no drag and no sort.
            this.m_nDelta = 0;
            this.m_enumDragStatus = enumDragStatus.None;
            this.m_objSortColumn = null;

            this.m_startDragOutItem = null;
            this.m_ptDragPoint = new Point(-1 , -1);
            base.OnMouseUp(e);
        }
        #endregion
        #region Properties - AltColorEven
        /// <summary>
        /// Stored for painting. The setter repaints only when the colour actually changes.
        /// </summary>
        [Category("List")]
        [Description("Determines the background color of an even numbered list item in the control.")]
        [DefaultValue(typeof(System.Drawing.Color), "White")]
        public Color AltColorEven
        {
            get
            {
                return m_clrAltColorEven;
            }
            set
            {
                if(m_clrAltColorEven != value)
                {
                    m_clrAltColorEven = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - AltColorOdd
        /// <summary>
        /// Partner of AltColorEven. It repaints only on a real change.
        /// </summary>
        [Category("List")]
        [Description("Determines the background color of an odd numbered list item in the control.")]
        [DefaultValue(typeof(System.Drawing.Color), "LightYellow")]
        public Color AltColorOdd
        {
            get
            {
                return m_clrAltColorOdd;
            }
            set
            {
                if(m_clrAltColorOdd != value)
                {
                    m_clrAltColorOdd = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - AlternateColor
        /// <summary>
        /// The setter always repaints, even when the value is unchanged.
        /// </summary>
        [Category("List")]
        [DefaultValue(false)]
        [Description("Determines whether or not the list items will be drawn with alternating background colors")]
        public bool AlternateColor
        {
            get
            {
                return m_bAlternateColor;
            }
            set
            {
                m_bAlternateColor = value;
                this.Invalidate();
            }
        }
        #endregion
        #region Properties - AlternateItems
        /// <summary>
        /// Stored without a range check, so zero and negative values are kept as given. It repaints
        /// only on a change.
        /// </summary>
        [Category("List")]
        [DefaultValue(1)]
        [Description("Determines the amount of lines to color with the odd or even colors before the other color is used.")]
        public int AlternateItems
        {
            get
            {
                return m_nAlternateItems;
            }
            set
            {
                if(m_nAlternateItems != value)
                {
                    m_nAlternateItems = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - ArrowAlign
        /// <summary>
        /// Changing the side repaints the headers. Assigning the same value does nothing.
        /// </summary>
        [Category("Sorting")]
        [Description("Determines on what side of a column header the sort arrows will be placed.")]
        [DefaultValue(enumArrowAlign.Left)]
        public enumArrowAlign ArrowAlign
        {
            get
            {
                return m_enumArrowAlign;
            }
            set
            {
                if(m_enumArrowAlign != value)
                {
                    m_enumArrowAlign = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - ArrowOffset
        /// <summary>
        /// Point compares by X and Y, so assigning an equal offset does not repaint.
        /// </summary>
        [Category("Sorting")]
        [Description("Determines the horizontal and vertical offset used for the calculated " +
             "position of a sort arrow in a column header.")]
        [DefaultValue(typeof(Point), "0,0")]
        public Point ArrowOffset
        {
            get
            {
                return m_ptArrowOffset;
            }
            set
            {
                if(m_ptArrowOffset != value)
                {
                    m_ptArrowOffset = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - BackColor
        /// <summary>
        /// Reads and writes m_clrListBackColor instead of the base control's colour. The setter
        /// raises BackColorChanged and requests no repaint itself.
        /// </summary>
        [Category("List")]
        [Description("Determines the background color of the list items section.")]
        [DefaultValue(typeof(System.Drawing.Color), "Control")]
        public virtual Color BackColor
        {
            get
            {
                return m_clrListBackColor;
            }
            set
            {
                m_clrListBackColor = value;
                OnBackColorChanged(EventArgs.Empty);
            }
        }
        /// <summary>
        /// Sets the list background without raising BackColorChanged or repainting. Callers must
        /// repaint themselves if they need the change to show.
        /// </summary>
        protected internal void SetBackColor(Color clrBack)
        {
            m_clrListBackColor = clrBack;
        }
        #endregion
        #region Properties - BackgroundImage
        /// <summary>
        /// Kept in m_imgBackground. BackgroundImageChanged is raised only when a different image
        /// reference is assigned.
        /// </summary>
        [Category("Appearance")]
        [Description("Determines the background image for the control.")]
        [DefaultValue((string)null)]
        [Localizable(true)]
        public virtual Image BackgroundImage
        {
            get
            {
                return m_imgBackground;
            }
            set
            {
                if(m_imgBackground != value)
                {
                    m_imgBackground = value;
                    OnBackgroundImageChanged(EventArgs.Empty);
                }
            }
        }
        #endregion
        #region Properties - BodyColumnEnd
        /// <summary>
        /// Default -1. The value is stored without validation against the column count, and the
        /// setter repaints only on a change.
        /// </summary>
        [Category("Body")]
        [Description("Determines the final column for the body text in the items.")]
        [DefaultValue(-1)]
        public int BodyColumnEnd
        {
            get
            {
                return m_nBodyColumnEnd;
            }
            set
            {
                if(m_nBodyColumnEnd != value)
                {
                    m_nBodyColumnEnd = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - BodyColumnStart
        /// <summary>
        /// Like BodyColumnEnd, the default is -1, nothing is validated and only a change repaints.
        /// </summary>
        [Category("Body")]
        [Description("Determines the starting column for the body text in the items.")]
        [DefaultValue(-1)]
        public int BodyColumnStart
        {
            get
            {
                return m_nBodyColumnStart;
            }
            set
            {
                if(m_nBodyColumnStart != value)
                {
                    m_nBodyColumnStart = value;
                    this.Invalidate();
                }
            }
        }
        #endregion
        #region Properties - BodyFont
        /// <summary>
        /// Falls back in order: the explicitly set font, then the parent's font, then
        /// Control.DefaultFont. Setting null brings the fallback back.
        /// </summary>
        [Category("Body")]
        [Description("Determines the font used to draw the body text of a item.")]
        public Font BodyFont
        {
            get
            {
                if(m_fntBodyFont != null)
                    return m_fntBodyFont;

                if(this.Parent != null)
                    return this.Parent.Font;

                return Control.DefaultFont;
            }
            set
            {
                m_fntBodyFont = value;
                Invalidate();
            }
        }
        /// <summary>
        /// Lets the designer save the font only when it was set explicitly. An inherited font is
        /// never written out.
        /// </summary>
        protected bool ShouldSerializeBodyFont()
        {
            return m_fntBodyFont != null;
        }
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Localizable(true)]
        [Browsable(false)]
        [Bindable(false)]
        public void ResetBodyFont()
        {
            this.BodyFont = null;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Localizable(true)]
        [Browsable(false)]
        [Bindable(false)]
        public Font GetBodyFont()
        {
            return m_fntBodyFont;
        }
        #endregion
        #region Properties - BodyForeColor
        /// <summary>
        /// Only a different colour repaints.
        /// </summary>
        [Category("Body")]
        [Description("Determines the color used to paint the body text of an item.")]
        [DefaultValue(typeof(System.Drawing.Color), "Blue")]
        public Color BodyForeColor
        {
            get
            {
                return m_clrBodyForeColor;
            }
            set
            {
                if(m_clrBodyForeColor != value)
                {
                    m_clrBodyForeColor = value;
                    Invalidate();
                }
            }
        }
        #endregion
        #region Properties - BodyIndent
        /// <summary>
        /// No range check. Only a change repaints.
        /// </summary>
        [Category("Body")]
        [Description("Determines the indent of the left margin spacing for the body text in the items.")]
        [DefaultValue(0)]
        public int BodyIndent
        {
            get
            {
                return m_nBodyIndent;
            }
            set
            {
                if(m_nBodyIndent != value)
                {
                    m_nBodyIndent = value;
                    Invalidate();
                }
            }
        }
        #endregion
        #region Properties - BreakChar
        /// <summary>
        /// Assigning the same character still repaints.
        /// </summary>
        [Category("List")]
        [Description("Determines the character used to break up the text within the " +
             "different columns.")]
        [DefaultValue(';')]
        public char BreakChar
        {
            get
            {
                return m_chBreakChar;
            }
            set
            {
                m_chBreakChar = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - Columns
        /// <summary>
        /// Gets the <c>ColumnItemCollection</c> collection that contains all of the columns.
        /// </summary>
        [Category("Collections")]
        [Description("Gets the collection of columns.")]
        [DefaultValue((string)null)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Editor(typeof(System.ComponentModel.Design.CollectionEditor), 
             typeof(System.Drawing.Design.UITypeEditor))]
        public ColumnItemCollection Columns
        {
            get
            {
                return this.m_arrColumnItems;
            }
        }
        #endregion
        #region Properties - Culture
        /// <summary>
        /// Neutral cultures are ignored without error, so the previous culture stays. Any specific
        /// culture is stored and the control repainted.
        /// </summary>
        [Category("Appearance")]
        [Description("Determines information about a specific culture including the names of the " +
             "culture, the writing system, and the calendar used, as well " +
             "as access to culture-specific objects that provide information " +
             "for common operations, such as formatting dates and sorting strings.")]
        public CultureInfo Culture
        {
            get
            {
                return m_objCulture;
            }
            set
            {
                if(value.IsNeutralCulture == false)
                {
                    m_objCulture = value;
                    Invalidate();
                }
            }
        }
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Localizable(true)]
        [Browsable(false)]
        [Bindable(false)]
        public void ResetCulture()
        {
            this.Culture = CultureInfo.CurrentCulture;
        }
        /// <summary>
        /// Compares references, so the designer saves any culture object other than the
        /// CurrentCulture instance.
        /// </summary>
        protected bool ShouldSerializeCulture()
        {
            return m_objCulture != CultureInfo.CurrentCulture;
        }
        #endregion
        #region Properties - DateFormat
        /// <summary>
        /// The format string is stored as given, and every assignment repaints.
        /// </summary>
        [Category("Appearance")]
        [Description("Defines how DateTime values are formatted and displayed, " +
             "depending on the culture.")]
        [DefaultValue("M/d/yyyy h:mm tt")]
        public string DateFormat
        {
            get
            {
                return m_strDateFormat;
            }
            set
            {
                m_strDateFormat = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - DisplayHeader
        /// <summary>
        /// Besides painting, the mouse handlers read this. When it is false, rows are hit-tested
        /// and label-edited as whole lines instead of cells, and header presses count only if
        /// DisplayTitle is set.
        /// </summary>
        [Category("Header")]
        [Description("Determines whether or not the column headers will be displayed.")]
        [DefaultValue(true)]
        public bool DisplayHeader
        {
            get
            {
                return m_bDisplayHeader;
            }
            set
            {
                m_bDisplayHeader = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - DisplayTitle
        /// <summary>
        /// Either this or DisplayHeader makes presses and releases in the header area count for
        /// clicks, resizing and sorting.
        /// </summary>
        [Category("Title")]
        [Description("Determines whether or not the title will be displayed.")]
        [DefaultValue(false)]
        public bool DisplayTitle
        {
            get
            {
                return m_bDisplayTitle;
            }
            set
            {
                m_bDisplayTitle = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - FillList
        /// <summary>
        /// The setter always repaints.
        /// </summary>
        [Category("List")]
        [Description("Determines whether the last column in a list will always extend " +
             "the the edge of the list.")]
        [DefaultValue(true)]
        public bool FillList
        {
            get
            {
                return m_bFillList;
            }
            set
            {
                m_bFillList = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - FocusColor
        /// <summary>
        /// Only a different colour repaints.
        /// </summary>
        [Category("List")]
        [Description("Determines the color used to paint the focus border.")]
        [DefaultValue(typeof(System.Drawing.Color), "LightGray")]
        public Color FocusColor
        {
            get
            {
                return m_clrFocusColor;
            }
            set
            {
                if(m_clrFocusColor != value)
                {
                    m_clrFocusColor = value;
                    Invalidate();
                }
            }
        }
        #endregion
        #region Properties - ForeColor
        /// <summary>
        /// Overrides ForeColor but keeps the value in m_clrListForeColor without calling the base
        /// setter. The setter repaints instead of raising ForeColorChanged.
        /// </summary>
        [Category("List")]
        [Description("Determines the foreground color of the items.")]
        [DefaultValue(typeof(System.Drawing.Color), "ControlText")]
        public override Color ForeColor
        {
            get
            {
                return m_clrListForeColor;
            }
            set
            {
                m_clrListForeColor = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderAlign
        /// <summary>
        /// Every assignment repaints.
        /// </summary>
        [Category("Header")]
        [Description("Determines how the text in the column headers will be aligned.")]
        [DefaultValue(ContentAlignment.MiddleLeft)]
        public ContentAlignment HeaderAlign
        {
            get
            {
                return m_enumHeaderAlign;
            }
            set
            {
                m_enumHeaderAlign = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderBackColor
        /// <summary>
        /// Virtual. The setter always repaints.
        /// </summary>
        [Category("Header")]
        [Description("Determines the background color of the column headers.")]
        [DefaultValue(typeof(System.Drawing.Color), "Control")]
        public virtual Color HeaderBackColor
        {
            get
            {
                return m_clrHeaderBackColor;
            }
            set
            {
                m_clrHeaderBackColor = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderBackColorMiddle
        /// <summary>
        /// Virtual. The setter always repaints.
        /// </summary>
        [Category("Header")]
        [Description("Determines the middle color of the gradient used to paint headers backgrounds.")]
        [DefaultValue(typeof(System.Drawing.Color), "")]
        public virtual Color HeaderBackColorMiddle
        {
            get
            {
                return m_clrHeaderBackColorMiddle;
            }
            set
            {
                m_clrHeaderBackColorMiddle = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderBackColorTo
        /// <summary>
        /// Virtual. The setter always repaints.
        /// </summary>
        [Category("Header")]
        [Description("Determines the secondary background color of the column headers.")]
        [DefaultValue(typeof(System.Drawing.Color), "White")]
        public virtual Color HeaderBackColorTo
        {
            get
            {
                return m_clrHeaderBackColorTo;
            }
            set
            {
                m_clrHeaderBackColorTo = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderBorder
        /// <summary>
        /// Every assignment repaints.
        /// </summary>
        [Category("Header")]
        [Description("Determines the border type for the column headers.")]
        [DefaultValue(enumBorderType.RaisedThin)]
        public enumBorderType HeaderBorder
        {
            get
            {
                return m_enumHeaderBorder;
            }
            set
            {
                m_enumHeaderBorder = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderDownColor
        /// <summary>
        /// Every assignment repaints, even an unchanged one.
        /// </summary>
        [Category("Header")]
        [Description("Determines the color used to paint background when the mouse pointer " +
             "is over the header and a mouse button is pressed.")]
        [DefaultValue(typeof(System.Drawing.Color), "")]
        public Color HeaderDownColor
        {
            get
            {
                return m_clrHeaderDownColor;
            }
            set
            {
                m_clrHeaderDownColor = value;
                Invalidate();
            }
        }
        #endregion
        #region Properties - HeaderOverColor
        /// <summary>
        /// Every assignment repaints, even an unchanged one.
        /// </summary>
        [Category("Header")]
        [Description("Determines the color used to paint background when the mouse pointer " +
             "is over the header.")]
        [DefaultValue(typeof(System.Drawing.Color), "")]
        public Color HeaderOverColor
        {
            get
            {
                return m_clrHeaderOverColor;
            }
            set
            {
                m_clrHeaderOverColor = value;
                Invalidate();
            }
        }
        #endregion
    }
}
