/*
 * Implements the list part of a Windows Forms control: title and header settings, row layout, hit
 * testing, scrolling anchors, sorting, event raising and painting. Rows are walked in visible
 * order through NextVisibleNode and PrevVisibleNode, starting from m_topNodeItem, and each row's
 * height comes from LineItemHeight. PaintList records the area it was given in m_rcBoundList.
 * GetListItemsRectangle derives the row area from it, and NodeFromPoint, FirstNodeInViewport and
 * LastNodeInViewport all measure against that area, so hit testing follows the last paint. When
 * the node collection reports a sort, NodesSorted picks a new top row and then commits any open
 * in-place edit through SetVScrollValue.
 */
namespace Zalvevik.WinControl {
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Collections.Generic;
    using System.Drawing.Design;
    using System.Drawing.Imaging;
    using System.Windows.Forms;
    using System.Text.RegularExpressions;

    public partial class ZalvevikListControl : zalvevikControl {

        /// <summary>
        /// Each title setter stores the new value and calls Invalidate, so the change shows at the
        /// next paint. TitleHeight is the only one that checks its input, and none of them skip the
        /// repaint when the value is unchanged.
        /// </summary>
        [Description("Determines the border type for the title section."), DefaultValue(typeof(enumBorderType), "RaisedThin"), Category("Title")]
        public enumBorderType TitleBorder {
            get {
                return m_enumTitleBorder;
            }
            set {
                this.m_enumTitleBorder = value;
                this.Invalidate();
            }
        }

        [Description("Determines the pattern used to paint the background of the title section."), DefaultValue(typeof(enumFillType), "Solid"), Category("Title")]
        public enumFillType TitleFillType {
            get {
                return m_enumTitleFillType;
            }
            set {
                this.m_enumTitleFillType = value;
                this.Invalidate();
            }
        }

        [Category("Title"), Description("Determines the font used for the text in the title of the control.")]
        public Font TitleFont {
            get {
                // A null field means no font was set here, so the getter returns the default
                // control font and never returns null.
                if (m_fntTitle == null) {
                    return Control.DefaultFont;
                }
                return m_fntTitle;
            }
            set {
                this.m_fntTitle = value;
                this.Invalidate();
            }
        }

        /// <summary>
        /// Follows the designer's ShouldSerialize naming pattern, so the font is written to
        /// designer code only when one was set explicitly.
        /// </summary>
        protected Boolean ShouldSerializeTitleFont() {
            return (this.m_fntTitle != null);
        }

        [EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), Bindable(false), Localizable(true)]
        public void ResetTitleFont() {
            this.TitleFont = null;
        }

        [EditorBrowsable(EditorBrowsableState.Never), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true), Bindable(false)]
        public Font GetTitleFont() {
            return m_fntTitle;
        }

        [DefaultValue(typeof(Color), "ControlText"), Category("Title"), Description("Determines the text color of the title section.")]
        public virtual Color TitleForeColor {
            get {
                return m_clrTitleForeColor;
            }
            set {
                this.m_clrTitleForeColor = value;
                this.Invalidate();
            }
        }

        [Category("Title"), DefaultValue(40), Description("Determines the height of the title setction.")]
        public Int32 TitleHeight {
            get {
                return m_nTitleHeight;
            }
            set {
                // Negative heights are clamped to 0; for example, -5 is stored as 0, which gives
                // no title band in GetListItemsRectangle and PaintList.
                this.m_nTitleHeight = Math.Max(0, value);
                this.Invalidate();
            }
        }

        [DefaultValue(typeof(ContentAlignment), "MiddleLeft"), Category("Title"), Description("Determines the image alignment for the title section.")]
        public ContentAlignment TitleImageAlign {
            get {
                return m_enumTitleImageAlign;
            }
            set {
                this.m_enumTitleImageAlign = value;
                this.Invalidate();
            }
        }

        [DefaultValue(typeof(Image), null), Category("Title"), Description("Determines the image for the title section.")]
        public Image TitleImage {
            get {
                return m_imgTitle;
            }
            set {
                this.m_imgTitle = value;
                this.Invalidate();
            }
        }

        [DefaultValue(""), Category("Title"), Description("Determines the text of the title area.")]
        public virtual string TitleText {
            get {
                return m_strTitleText;
            }
            set {
                this.m_strTitleText = value;
                this.Invalidate();
            }
        }

        [Category("Title"), DefaultValue(typeof(Point), "0,0"), Description("Determines the value used to calculate the horizontal and vertical position of the text within the title.")]
        public Point TitleTextOffset {
            get {
                return m_ptTitleTextOffset;
            }
            set {
                this.m_ptTitleTextOffset = value;
                this.Invalidate();
            }
        }

        [Browsable(false), Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true), EditorBrowsable(EditorBrowsableState.Never)]
        public zalvevikNodeItem TopNodeItem {
            get {
                return this.m_topNodeItem;
            }
            set {
                this.m_topNodeItem = value;
            }
        }

        [Category("List"), Description("Determines whether or not to draw vertical grid lines between the columns."), DefaultValue(false)]
        public bool VertGridLines {
            get {
                return this.m_bVertGridLines;
            }
            set {
                // Returning early when the value is unchanged avoids a needless repaint.
                if (this.m_bVertGridLines == value) {
                    return;
                }
                this.m_bVertGridLines = value;
                this.Invalidate();
            }
        }

        [Category("List"), DefaultValue(typeof(Color), "ControlDark"), Description("Determines the color of the vertical grid lines.")]
        public Color VertGridColor {
            get {
                return this.m_clrVertGridColor;
            }
            set {
                // Same early return as VertGridLines, so setting the same color again does not
                // invalidate.
                if (this.m_clrVertGridColor == value) {
                    return;
                }
                this.m_clrVertGridColor = value;
                this.Invalidate();
            }
        }

        [Localizable(true), Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
        public ContentAlignment ConvertAlignment(enumAlignment enumAlign, ContentAlignment alignDefault) {
            if (enumAlign == enumAlignment.Default) {
                return alignDefault;
            }
            if (enumAlign == enumAlignment.BottomLeft) {
                return ContentAlignment.BottomLeft;
            }
            if (enumAlign == enumAlignment.BottomCenter) {
                return ContentAlignment.BottomCenter;
            }
            if (enumAlign == enumAlignment.BottomRight) {
                return ContentAlignment.BottomRight;
            }
            if (enumAlign == enumAlignment.TopLeft) {
                return ContentAlignment.TopLeft;
            }
            if (enumAlign == enumAlignment.TopCenter) {
                return ContentAlignment.TopCenter;
            }
            if (enumAlign == enumAlignment.TopRight) {
                return ContentAlignment.TopRight;
            }
            if (enumAlign == enumAlignment.MiddleLeft) {
                return ContentAlignment.MiddleLeft;
            }
            if (enumAlign == enumAlignment.MiddleRight) {
                return ContentAlignment.MiddleRight;
            }
            return ContentAlignment.MiddleCenter;
        }

        protected zalvevikNodeItem FindFirstNode() {
            // Returns the first top-level node, which is also where visible-order indexing starts,
            // or null for an empty list.
            if (this.Nodes.Count <= 0) {
                return null;
            }
            return this.Nodes[0];
        }

        protected zalvevikNodeItem FindLastNode() {
            // Starts at the last top-level node and follows NextVisibleNode until it returns null,
            // so the result is the last node in visible order, not just the last entry of Nodes.
            // Returns null when Nodes is empty.
            zalvevikNodeItem item = (this.Nodes.Count > 0) ? this.Nodes[this.Nodes.Count - 1] : null;
            for (zalvevikNodeItem objNode = item; objNode != null; objNode = objNode.NextVisibleNode()) {
                item = objNode;
            }
            return item;
        }

        /// <summary>
        /// Walks backward from objNode and adds up row heights until they exceed the list area. It
        /// then returns the node after the one that overflowed, which is the top row that leaves
        /// objNode as the last row fully shown. Example: a 100-pixel area with 30-pixel rows
        /// n7..n10 and objNode n10 sums 30, 60, 90, then 120 at n7, so the result is n8 and rows n8
        /// to n10 fill 90 pixels.
        /// </summary>
        protected zalvevikNodeItem FirstNodeInViewport(Graphics GP, zalvevikNodeItem objNode) {
            Int32 nTotalHeight = 0;
            Int32 nLineHeight = 0;
            Rectangle listItemsRectangle = this.GetListItemsRectangle();
            zalvevikNodeItem item = objNode;
            while (nTotalHeight <= listItemsRectangle.Height && item != null) {
                nLineHeight = this.LineItemHeight(GP, item);
                nTotalHeight += nLineHeight;
                // The loop only ends this way or by running past the first node, because it
                // returns as soon as the total goes over the height.
                if (nTotalHeight > listItemsRectangle.Height) {
                    return item.NextVisibleNode();
                }
                item = item.PrevVisibleNode();
            }
            // Walking off the start means every row back to the first fits, so the list is shown
            // from its first node.
            if (item == null) {
                item = this.FindFirstNode();
            }
            return item;
        }

        public void EnsureVisible(zalvevikNodeItem objItem) {
            if (objItem != null) {
                // A node is passed, so that node's own EnsureVisible runs before scrolling to it.
                objItem.EnsureVisible();
            } else {
                // With no node given, EnsureVisible runs on every top-level node and the view then
                // scrolls to the first one; an empty list has none, and ScrollTo does nothing.
                for (Int32 nIndex = 0; nIndex < this.Nodes.Count; nIndex++) {
                    this.Nodes[nIndex].EnsureVisible();
                }
                objItem = this.Nodes.Count > 0 ? this.Nodes[0] : null;
            }
            // A temporary Graphics is created so ScrollTo can measure row heights, and it is
            // disposed as soon as scrolling is done.
            Graphics GP = base.CreateGraphics();
            this.ScrollTo(GP, objItem);
            GP.Dispose();
            this.Invalidate();
        }

        /// <summary>
        /// Derives the row area from the bounds saved by the last PaintList call by taking off the
        /// title, header and custom header bands. Example: bounds Y 0 and height 300, title 40,
        /// header 20 and custom header 10 give Y 70 and height 230. These rules must stay the same
        /// as the ones in PaintList, or hit testing and painting would place rows differently.
        /// </summary>
        protected Rectangle GetListItemsRectangle() {
            Rectangle rcItems = this.m_rcBoundList;
            // In Schedule hosting, a header band is reserved whenever the title is hidden, even if
            // DisplayHeader is false, and the column count is not checked. This matches the offset
            // that PaintList uses for that host.
            if (this.HostControl == enumHostControl.Schedule) {
                if (this.DisplayTitle && this.DisplayHeader) {
                    rcItems.Y += this.TitleHeight + this.HeaderHeight;
                    rcItems.Height -= this.TitleHeight + this.HeaderHeight;
                } else if (this.DisplayTitle && !this.DisplayHeader) {
                    rcItems.Y += this.TitleHeight;
                    rcItems.Height -= this.TitleHeight;
                } else {
                    rcItems.Y += this.HeaderHeight;
                    rcItems.Height -= this.HeaderHeight;
                }
                rcItems.Y += this.m_nCustomHeaderHeight;
                rcItems.Height -= this.m_nCustomHeaderHeight;
            } else {
                if (this.DisplayTitle) {
                    rcItems.Y += this.TitleHeight;
                    rcItems.Height -= this.TitleHeight;
                }
                // Outside Schedule hosting, the header only takes space when it is shown and at
                // least one column exists, which is the same test PaintList uses before painting
                // it.
                if (this.DisplayHeader && (this.Columns.Count > 0)) {
                    rcItems.Y += this.HeaderHeight;
                    rcItems.Height -= this.HeaderHeight;
                }
                rcItems.Y += this.m_nCustomHeaderHeight;
                rcItems.Height -= this.m_nCustomHeaderHeight;
            }
            return rcItems;
        }

        /// <summary>
        /// Counts visible nodes from the first node. Index 0 or any negative index returns the
        /// first node, and an index past the last visible node returns null.
        /// </summary>
        protected virtual zalvevikNodeItem GetNodeFromIndex(Int32 nIndex) {
            Int32 nPosition = 0;
            zalvevikNodeItem item = this.FindFirstNode();
            while (nPosition < nIndex && item != null) {
                nPosition++;
                item = item.NextVisibleNode();
            }
            return item;
        }

        /// <summary>
        /// The inverse of GetNodeFromIndex: the node's position in visible order. Returns -1 for
        /// null, or for a node that NextVisibleNode never reaches from the first node.
        /// </summary>
        protected virtual Int32 GetIndexFromNode(zalvevikNodeItem nodeFrom) {
            if (nodeFrom == null) {
                return -1;
            }
            Int32 nPosition = 0;
            zalvevikNodeItem item = this.FindFirstNode();
            while (item != null) {
                if (nodeFrom == item) {
                    return nPosition;
                }
                item = item.NextVisibleNode();
                nPosition++;
            }
            return -1;
        }

        /// <summary>
        /// Any drag status other than None counts as dragging.
        /// </summary>
        protected Boolean IsDragging() {
            return (this.m_enumDragStatus != enumDragStatus.None);
        }

        [EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(false), Browsable(false), Localizable(true)]
        public int LineItemHeight(Graphics graphics, zalvevikNodeItem objItem) {
            Int32 nHeight = 0;
            // The row's own font is used only when heights are Variable and the row has a font. In
            // every other case, all rows are measured with the default control font, so they share
            // one height apart from their offsets.
            Font font = (objItem.Font == null || this.ItemHeightType != enumItemHeightType.Variable) ? Control.DefaultFont : objItem.Font;
            nHeight = (((Int32) graphics.MeasureString("#", font).Height) + 6) + this.ItemHeightOffset + objItem.HeightOffset;
            return Math.Max(MIN_LINEHEIGHT, nHeight);
        }

        /// <summary>
        /// Walks forward from objItem, or from the top node when objItem is null, and adds up row
        /// heights. When the total goes over the area it steps back one node, so the result is the
        /// last row that fits completely. Example: a 100-pixel area with 30-pixel rows from n1
        /// reaches 120 at n4 and returns n3.
        /// </summary>
        protected zalvevikNodeItem LastNodeInViewport(Graphics GP, zalvevikNodeItem objItem) {
            Int32 height = this.GetListItemsRectangle().Height;
            Int32 nLineHeight = 0;
            Int32 nTotalHeight = 0;
            if (objItem == null) {
                objItem = this.m_topNodeItem;
            }
            while (nTotalHeight <= height) {
                if (objItem == null) {
                    break;
                }
                nLineHeight = this.LineItemHeight(GP, objItem);
                nTotalHeight += nLineHeight;
                if (nTotalHeight > height) {
                    objItem = objItem.PrevVisibleNode();
                    break;
                }
                objItem = objItem.NextVisibleNode();
            }
            // Running out of nodes before the area fills means every remaining row fits, so the
            // last node in visible order is returned.
            if (objItem == null) {
                objItem = this.FindLastNode();
            }
            return objItem;
        }

        /// <summary>
        /// Hit test: each visible row from the top node gets a rectangle of its own height, and the
        /// first one containing the point is returned. rcLine is passed by ref and holds that row's
        /// rectangle. Because Contains also checks X, a point beside the list area returns null
        /// even at a matching height.
        /// </summary>
        protected zalvevikNodeItem NodeFromPoint(Point ptLocation, ref Rectangle rcLine) {
            if (this.m_topNodeItem == null) {
                return null;
            }
            Int32 nTotalHeight = 0;
            Int32 nLineHeight = 0;
            Rectangle listItemsRectangle = this.GetListItemsRectangle();
            zalvevikNodeItem topNodeItem = this.m_topNodeItem;
            // A Graphics is needed only so LineItemHeight can measure text, and it is disposed on
            // both the found and the not-found path.
            Graphics graphics = base.CreateGraphics();
            rcLine = listItemsRectangle;
            while (nTotalHeight <= listItemsRectangle.Height && topNodeItem != null) {
                nLineHeight = this.LineItemHeight(graphics, topNodeItem);
                rcLine.Height = nLineHeight;
                if (rcLine.Contains(ptLocation)) {
                    graphics.Dispose();
                    return topNodeItem;
                }
                rcLine.Offset(0, nLineHeight);
                nTotalHeight += nLineHeight;
                topNodeItem = topNodeItem.NextVisibleNode();
            }
            graphics.Dispose();
            graphics = null;
            return null;
        }

        /// <summary>
        /// Called through the collection's Sorted event, which SetItemCollection subscribes. The
        /// current node, or else the top node, is used as an anchor. Ascending puts the anchor on
        /// the last fully shown row. Descending first finds the last row that fits below the anchor
        /// and then the top row that ends there, so the anchor stays at the top when enough rows
        /// follow it.
        /// </summary>
        protected virtual void NodesSorted(Boolean bSortAsc) {
            zalvevikNodeItem objItem = (this.m_currNodeItem == null) ? this.m_topNodeItem : this.m_currNodeItem;
            Graphics GP = base.CreateGraphics();
            this.m_topNodeItem = (bSortAsc) ? this.FirstNodeInViewport(GP, objItem) : this.FirstNodeInViewport(GP, this.LastNodeInViewport(GP, objItem));
            // The new top row's visible index is passed as a thumb position. The base
            // SetVScrollValue also commits and hides any open in-place edit before the view
            // changes.
            this.SetVScrollValue(this, ScrollEventType.ThumbPosition, this.GetIndexFromNode(this.m_topNodeItem), null);
            this.SortDirection = bSortAsc ? enumSortDirection.Ascend : enumSortDirection.Descend;
            this.Sorted = true;
            GP.Dispose();
            GP = null;
            this.Invalidate();
        }

        protected void SetCurrentNodeItem(zalvevikNodeItem objItem) {
            // Change is raised only when the node actually changes, so setting the same node twice
            // fires once. Null is accepted and is reported as a Change with a null item.
            if (objItem != this.m_currNodeItem) {
                this.m_currNodeItem = objItem;
                ChangeEventArgs e = new ChangeEventArgs();
                e.Item = this.m_currNodeItem;
                this.OnChange(e);
            }
        }

        [EditorBrowsable(EditorBrowsableState.Never), Bindable(false), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true)]
        public void SetBorder(enumBorderType enumBorder, Color clrColor) {
            this.m_enumBorderType = enumBorder;
            this.m_clrBorderColor = clrColor;
        }

        [Browsable(false), Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true), EditorBrowsable(EditorBrowsableState.Never)]
        public void SetItemCollection(NodeItemCollection objItems) {
            // The reference check stops the same collection from subscribing NodesSorted twice,
            // which would run the re-anchoring twice on each sort.
            if (this.m_arrNodeItems != objItems) {
                // The old collection's sorts no longer re-anchor this control.
                this.m_arrNodeItems.Sorted -= new NodeItemCollection.SortedHandler(this.NodesSorted);
                this.m_arrNodeItems = objItems;
                this.m_arrNodeItems.Sorted += new NodeItemCollection.SortedHandler(this.NodesSorted);
            }
        }

        /// <summary>
        /// Base behaviour for any scroll change: text from a visible in-place editor is written
        /// back to the current node and the editor is hidden, so an edit box never stays over a row
        /// that has moved. Overrides that scroll should keep this step.
        /// </summary>
        protected virtual void SetVScrollValue(Object sender, ScrollEventType type, Int32 nNewValue, zalvevikNodeItem objItem) {
            if (this.m_objEdit.Visible && (this.m_currNodeItem != null)) {
                this.WriteBackText(this.m_currNodeItem);
                this.m_objEdit.Visible = false;
            }
        }

        /// <summary>
        /// Sorts again on the current SortColumn with the current SortDirection.
        /// </summary>
        public bool Sort() {
            return this.Sort(this.SortColumn);
        }

        /// <summary>
        /// Wraps the single column in an array so all sorting goes through the array overload.
        /// </summary>
        public bool Sort(int nColumn) {
            int[] arrayColumns = new int[] { nColumn };
            return this.Sort(arrayColumns);
        }

        /// <summary>
        /// The first index in the range 0 to Columns.Count - 1 becomes SortColumn, and the whole
        /// array, invalid entries included, is then passed to the node sort. An empty array, or one
        /// with no valid index, sorts nothing and returns false. Example: with 3 columns, {7, 2, 0}
        /// sets SortColumn to 2 and sorts with {7, 2, 0}.
        /// </summary>
        public bool Sort(int[] arrayColumns) {
            bool bFound = false;
            foreach (int nColumn in arrayColumns) {
                if ((nColumn >= 0) && (nColumn < this.Columns.Count)) {
                    bFound = true;
                    this.SortColumn = nColumn;
                    break;
                }
            }
            if (bFound) {
                // Direction comes from SortDirection as it stands, and NodesSorted updates it
                // again when the collection reports the sort.
                this.Nodes.Sort(arrayColumns, this.SortDirection == enumSortDirection.Ascend, true);
            }
            return bFound;
        }

        // Event routines
        [EditorBrowsable(EditorBrowsableState.Never), Bindable(false), Browsable(false), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        protected virtual void FireDragOut(zalvevikNodeItem objItem) {
            // Do nothing.
            //
        }

        /// <summary>
        /// Every event below stores its handlers in a private delegate field through
        /// Delegate.Combine and Delegate.Remove, and its matching On method raises it only when
        /// that field is not null.
        /// </summary>
        [Category("Action"), Description("Event fired when the mouse moves over a cell.")]
        public event EventListMouseOverEventHandler ListMouseOver {
            add {
                this.m_eventListMouseOver = (EventListMouseOverEventHandler) Delegate.Combine(this.m_eventListMouseOver, value);
            }
            remove {
                this.m_eventListMouseOver = (EventListMouseOverEventHandler) Delegate.Remove(this.m_eventListMouseOver, value);
            }
        }

        /// <summary>
        /// Raises ListMouseOver. Subclasses that override this should call the base method so that
        /// subscribed handlers still run.
        /// </summary>
        protected virtual void OnListMouseOver(ListMouseOverEventArgs e) {
            if (this.m_eventListMouseOver != null) {
                this.m_eventListMouseOver(this, e);
            }
        }

        [Category("Action"), Description("Event fired when a list item is selected.")]
        public event EventChangeEventHandler Change {
            add {
                this.m_eventChange = (EventChangeEventHandler) Delegate.Combine(this.m_eventChange, value);
            }
            remove {
                this.m_eventChange = (EventChangeEventHandler) Delegate.Remove(this.m_eventChange, value);
            }
        }

        /// <summary>
        /// SetCurrentNodeItem raises this event each time the current node changes.
        /// </summary>
        protected virtual void OnChange(ChangeEventArgs e) {
            if (this.m_eventChange != null) {
                this.m_eventChange(this, e);
            }
        }

        [Category("Action"), Description("Event fired when a check box in the list is clicked.")]
        public event EventCheckClickEventHandler CheckClick {
            add {
                this.m_eventCheckClick = (EventCheckClickEventHandler) Delegate.Combine(this.m_eventCheckClick, value);
            }
            remove {
                this.m_eventCheckClick = (EventCheckClickEventHandler) Delegate.Remove(this.m_eventCheckClick, value);
            }
        }

        protected virtual void OnCheckClick(CheckEventArgs e) {
            if (this.m_eventCheckClick != null) {
                this.m_eventCheckClick(this, e);
            }
        }

        [Category("Action"), Description("Event fired when an item is dropped into the list.")]
        public event EventDropListEventHandler DropList {
            add {
                this.m_eventDropList = (EventDropListEventHandler) Delegate.Combine(this.m_eventDropList, value);
            }
            remove {
                this.m_eventDropList = (EventDropListEventHandler) Delegate.Remove(this.m_eventDropList, value);
            }
        }

        protected virtual void OnDropList(DropListEventArgs e) {
            if (this.m_eventDropList != null) {
                this.m_eventDropList(this, e);
            }
        }

        [Category("Action"), Description("Event fired when the left mouse button clicks on a column header.")]
        public event EventHeaderClickEventHandler HeaderClick {
            add {
                this.m_eventHeaderClick = (EventHeaderClickEventHandler) Delegate.Combine(this.m_eventHeaderClick, value);
            }
            remove {
                this.m_eventHeaderClick = (EventHeaderClickEventHandler) Delegate.Remove(this.m_eventHeaderClick, value);
            }
        }

        protected virtual void OnHeaderClick(ColumnEventArgs e) {
            if (this.m_eventHeaderClick != null) {
                this.m_eventHeaderClick(this, e);
            }
        }

        [Category("Action"), Description("Event fired when the left mouse button double clicks on a column header.")]
        public event EventHeaderDoubleClickEventHandler HeaderDoubleClick {
            add {
                this.m_eventHeaderDoubleClick = (EventHeaderDoubleClickEventHandler) Delegate.Combine(this.m_eventHeaderDoubleClick, value);
            }
            remove {
                this.m_eventHeaderDoubleClick = (EventHeaderDoubleClickEventHandler) Delegate.Remove(this.m_eventHeaderDoubleClick, value);
            }
        }

        protected virtual void OnHeaderDoubleClick(ColumnEventArgs e) {
            if (this.m_eventHeaderDoubleClick != null) {
                this.m_eventHeaderDoubleClick(this, e);
            }
        }

        [Category("Action"), Description("Event fired when the mouse clicks on a list item.")]
        public event EventNodeClickEventHandler NodeClick {
            add {
                this.m_eventNodeClick = (EventNodeClickEventHandler) Delegate.Combine(this.m_eventNodeClick, value);
            }
            remove {
                this.m_eventNodeClick = (EventNodeClickEventHandler) Delegate.Remove(this.m_eventNodeClick, value);
            }
        }

        protected virtual void OnNodeClick(NodeClickEventArgs e) {
            if (this.m_eventNodeClick != null) {
                this.m_eventNodeClick(this, e);
            }
        }

        [Category("Action"), Description("Event fired when the item is double-clicked.")]
        public event EventNodeDoubleClickEventHandler NodeDoubleClick {
            add {
                this.m_eventNodeDoubleClick = (EventNodeDoubleClickEventHandler) Delegate.Combine(this.m_eventNodeDoubleClick, value);
            }
            remove {
                this.m_eventNodeDoubleClick = (EventNodeDoubleClickEventHandler) Delegate.Remove(this.m_eventNodeDoubleClick, value);
            }
        }

        protected virtual void OnNodeDoubleClick(NodeDoubleClickEventArgs e) {
            if (this.m_eventNodeDoubleClick != null) {
                this.m_eventNodeDoubleClick(this, e);
            }
        }

        [Category("Action"), Description("Event fired when the item height is changed.")]
        public event EventHandler ItemLineHeightChanged {
            add {
                this.m_eventItemLineHeightChanged = (EventHandler) Delegate.Combine(this.m_eventItemLineHeightChanged, value);
            }
            remove {
                this.m_eventItemLineHeightChanged = (EventHandler) Delegate.Remove(this.m_eventItemLineHeightChanged, value);
            }
        }

        protected virtual void OnItemLineHeightChanged(EventArgs e) {
            if (this.m_eventItemLineHeightChanged != null) {
                this.m_eventItemLineHeightChanged(this, e);
            }
        }

        [Category("Action"), Description("Event fired just after the left mouse clicks on a column header, whose column is defined as sortable, and just After the actual sort.")]
        public event AfterColumnSortEventHandler AfterColumnSort {
            add {
                this.m_eventAfterColumnSort = (AfterColumnSortEventHandler) Delegate.Combine(this.m_eventAfterColumnSort, value);
            }
            remove {
                this.m_eventAfterColumnSort = (AfterColumnSortEventHandler) Delegate.Remove(this.m_eventAfterColumnSort, value);
            }
        }

        /// <summary>
        /// Raises AfterColumnSort with the arguments the caller supplies.
        /// </summary>
        protected virtual void OnAfterColumnSort(AfterColumnSortEventArgs e) {
            if (this.m_eventAfterColumnSort != null) {
                this.m_eventAfterColumnSort(this, e);
            }
        }

        [Description("Event fired just after the left mouse clicks on a column header, whose column is defined as sortable, and just before the actual sort."), Category("Action")]
        public event BeforeColumnSortEventHandler BeforeColumnSort {
            add {
                this.m_eventBeforeColumnSort = (BeforeColumnSortEventHandler) Delegate.Combine(this.m_eventBeforeColumnSort, value);
            }
            remove {
                this.m_eventBeforeColumnSort = (BeforeColumnSortEventHandler) Delegate.Remove(this.m_eventBeforeColumnSort, value);
            }
        }

        /// <summary>
        /// Raises BeforeColumnSort with the arguments the caller supplies.
        /// </summary>
        protected virtual void OnBeforeColumnSort(BeforeColumnSortEventArgs e) {
            if (this.m_eventBeforeColumnSort != null) {
                this.m_eventBeforeColumnSort(this, e);
            }
        }

        /// <summary>
        /// Paints title, header and rows into rect and stores rect as the list bounds that
        /// GetListItemsRectangle and hit testing use afterwards. Schedule hosting draws into a
        /// cached bitmap and copies it to the screen in one call. Other hosts draw straight onto
        /// the given Graphics.
        /// </summary>
        protected void PaintList(Graphics graphics, Rectangle rect, NodeItemCollection objNodes, Int32 nXScroll) {
            Rectangle rcPaint = rect;
            Rectangle rcFull = rect;
            this.m_rcBoundList = rect;
            Int32 nColumn = 0;
            Int32 nRowsOffset = 0;
            // With FillList on, m_nLastVisible becomes the index of the rightmost visible column,
            // or -1 if none is visible. Example: visibility true, true, false gives 1. With
            // FillList off, it is always -1.
            if (this.FillList) {
                nColumn = this.Columns.Count - 1;
                while (nColumn >= 0) {
                    if (this.Columns[nColumn].Visible) {
                        this.m_nLastVisible = nColumn;
                        break;
                    }
                    this.m_nLastVisible = -1;
                    nColumn--;
                }
            } else {
                this.m_nLastVisible = -1;
            }
            // The off-screen bitmap is kept between paints and is recreated only when the target
            // size changes, so the old one is disposed before it is replaced.
            if (this.HostControl == enumHostControl.Schedule) {
                if (this.m_bmpList == null) {
                    this.m_bmpList = new Bitmap(rect.Width, rect.Height, PixelFormat.Format32bppArgb);
                } else if ((this.m_bmpList.Width != rect.Width) || (this.m_bmpList.Height != rect.Height)) {
                    this.m_bmpList.Dispose();
                    this.m_bmpList = new Bitmap(rect.Width, rect.Height, PixelFormat.Format32bppArgb);
                }
                if (this.m_bmpList != null) {
                    Graphics gR = Graphics.FromImage(this.m_bmpList);
                    rcPaint = new Rectangle(0, 0, rect.Width, rect.Height);
                    this.PaintCtrlBack(gR, rcPaint, this.BackColor, this.m_clrBackColorTo, this.m_enumBackFillType);
                    rcFull = rcPaint;
                    // The row offset in Schedule hosting follows the same three cases as
                    // GetListItemsRectangle, so painted rows line up with hit testing.
                    if (this.DisplayTitle && this.DisplayHeader) {
                        nRowsOffset = this.TitleHeight + this.HeaderHeight;
                    } else if (this.DisplayTitle && !this.DisplayHeader) {
                        nRowsOffset = this.TitleHeight;
                    } else {
                        nRowsOffset = this.HeaderHeight;
                    }
                    this.PaintCtrlBack(gR, rcPaint, this.BackColor, Color.Empty, enumFillType.Solid);
                    if (this.DisplayTitle) {
                        this.PaintTitle(gR, rcPaint);
                        rcPaint.Y += this.TitleHeight;
                        rcPaint.Height -= this.TitleHeight;
                    }
                    if (this.DisplayHeader && (this.Columns.Count > 0)) {
                        this.PaintHeader(gR, rcPaint, nXScroll);
                        rcPaint.Y += this.HeaderHeight;
                        rcPaint.Height -= this.HeaderHeight;
                    }
                    // Layout restarts from the full bitmap rectangle, so the rows begin exactly at
                    // nRowsOffset, whatever the title and header painting did to rcPaint.
                    rcPaint = rcFull;
                    rcPaint.Y += nRowsOffset;
                    rcPaint.Height -= nRowsOffset;
                    this.PaintItems(gR, rcPaint, objNodes, nXScroll);
                    gR.Dispose();
                    // The copy to the screen is skipped when the area is 2 pixels or less in
                    // either direction.
                    if ((rect.Width > 2) && (rect.Height > 2)) {
                        graphics.DrawImageUnscaled(this.m_bmpList, rect);
                    }
                }
            } else {
                if (this.DisplayTitle) {
                    this.PaintTitle(graphics, rcPaint);
                    rcPaint.Y += this.TitleHeight;
                    rcPaint.Height -= this.TitleHeight;
                }
                if (this.DisplayHeader && (this.Columns.Count > 0)) {
                    this.PaintHeader(graphics, rcPaint, nXScroll);
                    rcPaint.Y += this.HeaderHeight;
                    rcPaint.Height -= this.HeaderHeight;
                }
                // A gradient background is painted only when both colors are set. Otherwise only
                // the background image and the rows are drawn here.
                if ((this.BackColor != Color.Empty) && (this.m_clrBackColorTo != Color.Empty)) {
                    this.PaintCtrlBack(graphics, rcPaint, this.BackColor, this.m_clrBackColorTo, this.m_enumBackFillType);
                }
                this.DrawBackgroundImage(graphics, rcPaint);
                this.PaintItems(graphics, rcPaint, objNodes, nXScroll);
            }
        }


        /// <summary>
        /// Same painting as the other overload, with an extra custom header band of nHeaderHeight
        /// below the title and header. The band is left empty here, and its height is stored so
        /// GetListItemsRectangle leaves out the same band.
        /// </summary>
        protected void PaintList(Graphics graphics, Rectangle rect, NodeItemCollection objNodes, Int32 nXScroll, Int32 nHeaderHeight) {
            Rectangle rcPaint = rect;
            Rectangle rcFull = rect;
            this.m_rcBoundList = rect;
            Int32 nColumn = 0;
            Int32 nRowsOffset = 0;
            // A negative height is clamped to 0 before it is stored and used, so the row area
            // never grows upward.
            this.m_nCustomHeaderHeight = nHeaderHeight = Math.Max(0, nHeaderHeight);
            if (this.FillList) {
                nColumn = this.Columns.Count - 1;
                while (nColumn >= 0) {
                    if (this.Columns[nColumn].Visible) {
                        this.m_nLastVisible = nColumn;
                        break;
                    }
                    this.m_nLastVisible = -1;
                    nColumn--;
                }
            } else {
                this.m_nLastVisible = -1;
            }
            if (this.HostControl == enumHostControl.Schedule) {
                if (this.m_bmpList == null) {
                    this.m_bmpList = new Bitmap(rect.Width, rect.Height, PixelFormat.Format32bppArgb);
                } else if ((this.m_bmpList.Width != rect.Width) || (this.m_bmpList.Height != rect.Height)) {
                    this.m_bmpList.Dispose();
                    this.m_bmpList = new Bitmap(rect.Width, rect.Height, PixelFormat.Format32bppArgb);
                }
                if (this.m_bmpList != null) {
                    Graphics gR = Graphics.FromImage(this.m_bmpList);
                    rcPaint = new Rectangle(0, 0, rect.Width, rect.Height);
                    this.PaintCtrlBack(gR, rcPaint, this.BackColor, this.m_clrBackColorTo, this.m_enumBackFillType);
                    rcFull = rcPaint;
                    if (this.DisplayTitle && this.DisplayHeader) {
                        nRowsOffset = this.TitleHeight + this.HeaderHeight;
                    } else if (this.DisplayTitle && !this.DisplayHeader) {
                        nRowsOffset = this.TitleHeight;
                    } else {
                        nRowsOffset = this.HeaderHeight;
                    }
                    this.PaintCtrlBack(gR, rcPaint, this.BackColor, Color.Empty, enumFillType.Solid);
                    if (this.DisplayTitle) {
                        this.PaintTitle(gR, rcPaint);
                        rcPaint.Y += this.TitleHeight;
                        rcPaint.Height -= this.TitleHeight;
                    }
                    if (this.DisplayHeader && (this.Columns.Count > 0)) {
                        this.PaintHeader(gR, rcPaint, nXScroll);
                        rcPaint.Y += this.HeaderHeight;
                        rcPaint.Height -= this.HeaderHeight;
                    }
                    rcPaint = rcFull;
                    // The rows start below both the title and header band and the custom header
                    // band. Example: a 40-pixel title, a 20-pixel header and an nHeaderHeight of
                    // 10 put the rows at Y 70 in the bitmap.
                    rcPaint.Y += nRowsOffset + nHeaderHeight;
                    rcPaint.Height -= nRowsOffset + nHeaderHeight;
                    this.PaintItems(gR, rcPaint, objNodes, nXScroll);
                    gR.Dispose();
                    if ((rect.Width > 2) && (rect.Height > 2)) {
                        graphics.DrawImageUnscaled(this.m_bmpList, rect);
                    }
                }
            } else {
                if (this.DisplayTitle) {
                    this.PaintTitle(graphics, rcPaint);
                    rcPaint.Y += this.TitleHeight;
                    rcPaint.Height -= this.TitleHeight;
                }
                if (this.DisplayHeader && (this.Columns.Count > 0)) {
                    this.PaintHeader(graphics, rcPaint, nXScroll);
                    rcPaint.Y += this.HeaderHeight;
                    rcPaint.Height -= this.HeaderHeight;
                }
                // The custom band is taken off after the title and header, so the background and
                // rows start below it.
                rcPaint.Y += nHeaderHeight;
                rcPaint.Height -= nHeaderHeight;
                if ((this.BackColor != Color.Empty) && (this.m_clrBackColorTo != Color.Empty)) {
                    this.PaintCtrlBack(graphics, rcPaint, this.BackColor, this.m_clrBackColorTo, this.m_enumBackFillType);
                }
                this.DrawBackgroundImage(graphics, rcPaint);
                this.PaintItems(graphics, rcPaint, objNodes, nXScroll);
            }
        }

        /// <summary>
        /// Fills a cell only when its row is not selected and its format has a BackColor. Selected
        /// rows keep what was already painted for them, and an empty BackColor means no fill.
        /// </summary>
        private void PaintCellBack(Graphics GP, zalvevikNodeItem objItem, zalvevikCellFormat objCellFormat, Rectangle rcCell) {
            if (!this.GetItemSelected(objItem) && ((objCellFormat != null) && (objCellFormat.BackColor != Color.Empty))) {
                Zalvevik.Drawing.ZalvevikControlPaint.DrawBackground(GP, rcCell, objCellFormat.BackColor, objCellFormat.BackColorTo, objCellFormat.FillType);
            }
        }

        /// <summary>
        /// The cell text is read as an index into ImageList. Example: "3" draws
        /// ImageList.Images[3], while "12" with only 5 images, or text without a digit, draws
        /// nothing.
        /// </summary>
        private void PaintCellImage(Graphics GP, zalvevikNodeItem objItem, zalvevikColumnItem objColumn, Int32 nColumn, Rectangle rcCell) {
            Int32 imgInd = -1;
            string value = string.Empty;
            try {
                value = objItem.GetCellText(nColumn);
                // The pattern is not anchored, so any text that contains a digit passes. If
                // int.Parse then throws, the catch sets the index to -1 and no image is drawn.
                if (Regex.IsMatch(value, @"\d+")) {
                    imgInd = int.Parse(value);
                }
                else {
                    imgInd = -1;
                }
            } catch {
                imgInd = -1;
            }
            // Drawing needs an ImageList and an index within its range, and the image is placed by
            // the column's ImageAlign, falling back to MiddleCenter.
            if ((this.ImageList != null) && ((imgInd >= 0) && (imgInd < this.ImageList.Images.Count))) {
                this.PaintImageInRect(GP, rcCell, this.ImageList.Images[imgInd], this.ConvertAlignment(objColumn.Format.ImageAlign, ContentAlignment.MiddleCenter), Point.Empty);
            }
        }
    }
}
