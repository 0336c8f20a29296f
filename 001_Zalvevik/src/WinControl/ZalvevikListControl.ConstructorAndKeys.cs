/*
 * Implements a list-and-tree control's setup, printing of body text and check-box cells, and its
 * keyboard, mouse, focus and drag-and-drop handling. The constructor wires the node and column
 * collections and creates one event-argument object per event kind. Each raise refills and reuses
 * that object. It also creates a hidden multiline TextBox for in-place editing, which
 * OnEditKeyPress closes or resizes. Keyboard paging works out a target node, scrolls with
 * SetVScrollValue and then moves the current node. m_bIsSelectedByUser is held false meanwhile so
 * that OnSelectedChanged ignores those changes. Double-click, drag-over and drop act only inside
 * m_rcBoundList, the list area in client coordinates.
 */
namespace Zalvevik.WinControl
{
	using System;
	using System.Collections;
	using System.ComponentModel.Design.Serialization;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Drawing.Text;
	using System.Globalization;
	using System.Windows.Forms;
	using Zalvevik;
	using Zalvevik.Drawing;

	#region zalvevikListControl

	public partial class ZalvevikListControl : zalvevikControl
	{
		#region members

		/// <summary>
		/// Hover and press state of a column header, passed to SetColumnHeader; None clears both
		/// the over and down looks.
		/// </summary>
		protected enum enumColHeaderStatus
		{
			None,
			Over,
			Down
		}
		private int m_nHeaderHeight = 40;
		private int m_nTitleHeight = 40;
		private int m_nPreColumnWidth = 30;
		private int m_nAlternateItems = 1;
		private int m_nBodyColumnStart = -1;
		private int m_nBodyColumnEnd = -1;
		private int m_nStartSelectIndex = -1;
		/// <summary>
		/// Receives, through a ref argument to MouseInHeaderSizer during a double-click, the column
		/// whose sizer is under the pointer; -1 means none.
		/// </summary>
		private int m_nDragColumn = -1;
		private int m_nLastVisible = -1;
		private int m_nHorzGridWidth = 1;
		/// <summary>
		/// Header column whose hover state OnMouseLeave resets; -1 until a header has been tracked.
		/// </summary>
		private int m_nMouseColHeader = -1;
		private int m_nBuff = 5;
		private bool m_bDisplayHeader = true;
		private bool m_bFillList = true;
		private bool m_bSortArrows = true;
		private bool m_bLockLineHeight = true;
		private bool m_bPrintPageControl = true;
		/// <summary>
		/// True except while OnKeyDown runs; OnSelectedChanged does nothing while it is false, so
		/// keyboard-driven selection does not re-run the single-select logic there.
		/// </summary>
		private bool m_bIsSelectedByUser = true;
		protected enumFillType m_enumBackFillType = enumFillType.Solid;
		protected enumBorderType m_enumBorderType = enumBorderType.None;
		private enumBorderType m_enumTitleBorder = enumBorderType.RaisedThin;
		private enumBorderType m_enumHeaderBorder = enumBorderType.RaisedThin;
		private enumBorderType m_enumSelectedBorderType = enumBorderType.None;
		private enumFillType m_enumTitleFillType = enumFillType.Solid;
		private enumFillType m_enumHeaderFillType = enumFillType.Solid;
		private enumBorderType m_enumPreColumnBorder = enumBorderType.RaisedThin;
		private enumFillType m_enumPreColumnFillType = enumFillType.Solid;
		private enumFillType m_enumSelectedFillType = enumFillType.Solid;
		private enumBorderType m_enumPreSelectBorder = enumBorderType.RaisedThin;
		private ContentAlignment m_enumTitleAlign = ContentAlignment.MiddleCenter;
		private ContentAlignment m_enumHeaderAlign = ContentAlignment.MiddleLeft;
		private enumBorderType m_enumItemBorder = enumBorderType.None;
		private enumListType m_enumListType = enumListType.TreeView;
		private ContentAlignment m_enumTitleImageAlign = ContentAlignment.MiddleLeft;
		protected Color m_clrBackColorTo = Color.Empty;
		protected Color m_clrBorderColor = Color.Black;
		private Color m_clrTitleBackColor = Control.DefaultBackColor;
		private Color m_clrTitleBackColorTo = Color.White;
		private Color m_clrTitleForeColor = SystemColors.ControlText;
		private Color m_clrHeaderBackColor = Control.DefaultBackColor;
		private Color m_clrHeaderBackColorTo = Color.White;
		private Color m_clrHeaderForeColor = SystemColors.ControlText;
		private Color m_clrListBackColor = Control.DefaultBackColor;
		private Color m_clrListForeColor = SystemColors.ControlText;
		private Color m_clrPreColumnBackColor = Control.DefaultBackColor;
		private Color m_clrPreColumnBackColorTo = Color.White;
		private Color m_clrPreColumnForeColor = SystemColors.ControlText;
		private Color m_clrPreSelectBackColor = Color.Empty;
		private Color m_clrPreSelectForeColor = Color.Empty;
		private Color m_clrSelectedBackColor = SystemColors.Highlight;
		private Color m_clrSelectedBackColorTo = SystemColors.Highlight;
		private Color m_clrSelectedForeColor = SystemColors.HighlightText;
		private Color m_clrHorzGridColor = SystemColors.ControlDark;
		private Color m_clrVertGridColor = SystemColors.ControlDark;
		private Color m_clrInactiveForeColor = SystemColors.InactiveCaptionText;
		private Color m_clrAltColorOdd = Color.LightYellow;
		private Color m_clrAltColorEven = Color.White;
		private Color m_clrBodyForeColor = Color.Blue;
		private Color m_clrItemHeaderColor = Color.Empty;
		private Color m_clrFocusColor = Color.LightGray;
		private Color m_clrHeaderDownColor = Color.Empty;
		private Color m_clrHeaderOverColor = Color.Empty;
		private Color m_clrInactiveBackColor = SystemColors.InactiveCaption;
		private Color m_clrSelectedBorderColor = Color.Empty;
		private Color m_clrPrintTitleBackColor = Control.DefaultBackColor;
		private Color m_clrPrintTitleForeColor = SystemColors.ControlText;
		private Color m_clrPrintHeaderForeColor = SystemColors.ControlText;
		private Color m_clrPrintHeaderBackColor = Control.DefaultBackColor;
		private Color m_clrPrintItemBackColor = Color.White;
		private Color m_clrPrintItemForeColor = SystemColors.ControlText;
		private Color m_clrLineColor = SystemColors.ControlDarkDark;
		private Color m_clrHeaderBackColorMiddle = Color.Empty;
		private Color m_clrTitleBackColorMiddle = Color.Empty;
		private Point m_ptHeaderTextOffset = Point.Empty;
		private Point m_ptHeaderImageOffset = Point.Empty;
		private Point m_ptTitleTextOffset = Point.Empty;
		private Point m_ptArrowOffset = Point.Empty;
		private Point m_ptLastPoint = Point.Empty;
		private Point m_ptDragPoint = new Point(-1, -1);
		private string m_strTitleText = "";
		private string m_strDateFormat = "M/d/yyyy h:mm tt";
		private char m_chBreakChar = ';';
		/// <summary>
		/// List area in client coordinates: double-click, drag-over and drop only react inside it,
		/// and the edit box is kept 3 pixels inside its right edge.
		/// </summary>
		protected Rectangle m_rcBoundList = Rectangle.Empty;
		protected Rectangle m_rcDragBox = Rectangle.Empty;

		#endregion members

		#region constructor + destructor

		public ZalvevikListControl() : base()
		{
			// Lets BackColor be set to a transparent colour without the control rejecting it.
			SetStyle(ControlStyles.SupportsTransparentBackColor, true);

			// instantiate the arrays
			m_arrNodeItems = new NodeItemCollection(this);
			// Subscribes NodesSorted so that it runs whenever the node collection reports a sort.
			m_arrNodeItems.Sorted += new NodeItemCollection.SortedHandler(NodesSorted);
			m_arrColumnItems = new ColumnItemCollection(this);
			// culture object to help with number formatting
			m_objCulture = CultureInfo.CurrentCulture;

			// create the eventargs objects
			m_eventColumnArgs = new ColumnEventArgs();
			// Each args object is created once and refilled on every raise, so a handler that
			// keeps a reference will see its values change on the next event of that kind.
			m_eventItemArgs = new ItemEventArgs();
			m_eventListMouseOverArgs = new ListMouseOverEventArgs();
			m_eventCheckArgs = new CheckEventArgs();
			m_eventChangeArgs = new ChangeEventArgs();
			m_eventAfterColumnSortArgs = new AfterColumnSortEventArgs();
			m_eventBeforeColumnSortArgs = new BeforeColumnSortEventArgs();
			m_eventNodeClickArgs = new NodeClickEventArgs();
			m_eventNodeDoubleClickArgs = new NodeDoubleClickEventArgs();
			m_eventDropListArgs = new DropListEventArgs();
			// In-place editor: it starts hidden, and OnEditKeyPress handles Enter, Escape and
			// resizing while the user types.
			m_objEdit = new TextBox();
			m_mapNodeToRect = new Hashtable();
			m_arrNodeKeys = new ArrayList();

			m_objEdit.SuspendLayout();
			// Making the control its parent puts the editor in this control's client coordinates
			// and ties its lifetime to this control's child collection.
			m_objEdit.Parent = this;
			m_objEdit.BorderStyle =  BorderStyle.FixedSingle;
			m_objEdit.WordWrap = true;
			m_objEdit.Multiline = true;
			m_objEdit.Visible = false;
			m_objEdit.KeyPress += new KeyPressEventHandler(OnEditKeyPress);
			m_objEdit.ResumeLayout();

			base.BackColor = Control.DefaultBackColor;
		}
		protected override void Dispose(bool disposing) 
		{
			// Release the managed resources you added in 
			// this derived class here.
			if (disposing)
			{
				// Only runs on the disposing path, because managed objects must not be touched
				// from a finalizer; the two maps are cleared rather than disposed.
				if (m_bmpList != null) m_bmpList.Dispose();
				if (m_mapNodeToRect != null) m_mapNodeToRect.Clear();
				if (m_arrNodeKeys != null) m_arrNodeKeys.Clear();
			}
			base.Dispose(disposing);   
		}
		#endregion constructor + destructor

		#region public interface

		/// <summary>
		/// Works out the rectangle for an item's body text and draws it wrapped. The left edge
		/// comes from the BodyColumnStart cell, or from the line start moved past tree lines. The
		/// right edge is the BodyColumnEnd cell's right, or the line's right. The text is then
		/// indented by BodyIndent. Example: rcLine.X=10, width 300, line end X=50 gives an offset
		/// of 41, so the text starts at X=51 with width 259.
		/// </summary>
		private void PrintItemBodyText(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine, int nXScroll)
		{
			// declare local variables
			Rectangle rcItem = Rectangle.Empty;
			Rectangle rcBody = Rectangle.Empty;
			Color itemForeColor = Color.Empty;
			StringFormat strFormat = new StringFormat(StringFormat.GenericDefault);

			int nLevel = -1;
			Point ptLevelEnd = Point.Empty;
			// Turns hotkey handling off so an ampersand in body text prints as written.
			strFormat.HotkeyPrefix = HotkeyPrefix.None;

			// get column item rect
			if (BodyColumnStart >= 0) 
			{
				rcItem = GetCellRect(objItem, rcLine, nXScroll, BodyColumnStart);
				// When the body starts in the first column and tree lines are drawn, the whole
				// line is used instead, and the text is moved one pixel past the end of the
				// horizontal connector.
				if (BodyColumnStart == 0 && LineType != enumLineType.None)
				{
					rcItem = rcLine;
					nLevel = GetLevel(objItem, 0);
					ptLevelEnd = GetHorzEndPoint(objItem, nLevel, rcItem);
					rcItem.Offset(ptLevelEnd.X - rcLine.X + 1, 0);
					rcItem.Width -= (ptLevelEnd.X - rcLine.X + 1);
				}
			}
			else 
			{
				rcItem = rcLine;
				// deal with lined items
				if (LineType != enumLineType.None)
				{
					nLevel = GetLevel(objItem, 0);
					ptLevelEnd = GetHorzEndPoint(objItem, nLevel, rcItem);
					rcItem.Offset(ptLevelEnd.X - rcLine.X + 1, 0);
					rcItem.Width -= (ptLevelEnd.X - rcLine.X + 1);
				}
			}

			// get the end rect
			if (BodyColumnEnd >= 0) rcBody = GetCellRect(objItem, rcLine, nXScroll, BodyColumnEnd);
			else rcBody = rcLine;

			// Draws nothing when the start cell ends to the right of the end cell, for instance
			// when the columns are out of order after a reorder.
			if (rcItem.Right <= rcBody.Right)
			{
				rcLine = rcItem;
				// The text spans from the left of the start cell to the right of the end cell.
				rcLine.Width = rcBody.Right - rcItem.Left;
				// A negative BodyIndent is treated as 0, so the rectangle is never widened to the
				// left.
				rcLine.Offset(Math.Max(0, BodyIndent), 0);
				rcLine.Width -= Math.Max(0, BodyIndent);

				// get the appropriate forecolor
				itemForeColor = PrintPageControl ? BodyForeColor : PrintItemForeColor;

				// draw the item body text
				strFormat.FormatFlags &= ~StringFormatFlags.NoWrap;
 				strFormat.Trimming = StringTrimming.None;
				// Falls back to the parent's font when no BodyFont is set.
				ZalvevikControlPaint.DrawText(GP, objItem.Body, (BodyFont == null) ? Parent.Font : BodyFont, itemForeColor, rcLine, ContentAlignment.TopLeft, strFormat);
			}
			strFormat.Dispose();
		}
		/// <summary>
		/// Draws one boolean cell. Empty, "0", "F" or "FALSE" in any case means unchecked, and any
		/// other text, such as "yes" or "1", means checked. The column's CheckBox format then picks
		/// the text, flat, standard, themed or custom-image style, placed in the cell by the
		/// column's CheckAlign, which defaults to centre.
		/// </summary>
		private void PrintCheckBox(Graphics GP, zalvevikNodeItem objNode, Rectangle rcItem, int nColumn)
		{
			// zalvevikLocalVariables
			string strValue = string.Empty;
			Size szImage = new Size(13, 13);
			Image imgBox = null;
			Rectangle rcCheck = Rectangle.Empty;
			ButtonState ctrlState = ButtonState.Normal;
			enumCheckBox checkType = Columns[nColumn].Format.CheckBox;
			ContentAlignment checkAlign = ConvertAlignment(Columns[nColumn].Format.CheckAlign, ContentAlignment.MiddleCenter);
			System.Windows.Forms.VisualStyles.CheckBoxState checkState = System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal;

			// adjust so that there is default spacing around checkbox
			rcItem.Inflate(-1, -1);

			// determine state of boolean
			strValue = objNode.GetCellText(nColumn).ToUpper();
			if (objNode.GetCellText(nColumn).ToUpper() == "" || 
				objNode.GetCellText(nColumn).ToUpper() == "0" ||
				objNode.GetCellText(nColumn).ToUpper() == "F" ||
				objNode.GetCellText(nColumn).ToUpper() == "FALSE")
			{
				// Gives the text "false" or "true" in lower case, which the None style prints.
				strValue = System.Convert.ToString(false).ToLower();
				checkState = System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal;
				ctrlState = ButtonState.Normal;
			}
			else 
			{
				strValue = System.Convert.ToString(true).ToLower();
				checkState = System.Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal;
				ctrlState = ButtonState.Checked;
			}

			// draw appropriately
			switch (checkType)
			{
				// None style prints the word true or false instead of a box.
				case enumCheckBox.None:
				{
					ZalvevikControlPaint.DrawText(GP, strValue, Font, (PrintPageControl) ? ForeColor : PrintItemForeColor, rcItem);
					break;
				}
				case enumCheckBox.Flat:
				{
					szImage = new Size(Math.Min(szImage.Width, rcItem.Width), Math.Min(szImage.Height, rcItem.Height));
					rcCheck = AlignRectangle(szImage, rcItem, checkAlign);
					// The flat box is drawn 2 pixels larger than the 13x13 default, so it is
					// 15x15.
					rcCheck.Height += 2;
					rcCheck.Width += 2;
					ControlPaint.DrawCheckBox(GP, rcCheck, ctrlState | ButtonState.Flat);
					break;
				}
				case enumCheckBox.Standard:
				{
					szImage = new Size(Math.Min(szImage.Width, rcItem.Width), Math.Min(szImage.Height, rcItem.Height));
					rcCheck = AlignRectangle(szImage, rcItem, checkAlign);
					ControlPaint.DrawCheckBox(GP, rcCheck, ctrlState);
					break;
				}
				case enumCheckBox.System:
				{
					// get correct system image
					if (Application.RenderWithVisualStyles)
					{
						// With visual styles on, the themed glyph size is scaled by 100 over the
						// target's DPI, so a 13-pixel glyph at DpiX 96 becomes 13 (1300/96 =
						// 13.54, truncated). The size is then clamped so it never exceeds the
						// cell.
						szImage = CheckBoxRenderer.GetGlyphSize(GP, checkState);
						// assume 96dpi (screen resolution)
						szImage.Width = (int)((szImage.Width * 100) / (double)GP.DpiX);
						szImage.Height = (int)((szImage.Height * 100) / (double)GP.DpiY);
						szImage = new Size(Math.Min(szImage.Width, rcItem.Width), Math.Min(szImage.Height, rcItem.Height));
						rcCheck = AlignRectangle(szImage, rcItem, checkAlign);

						// now create text checkbox image
						Bitmap bitCheck = new Bitmap(szImage.Width, szImage.Height);
						Graphics g = Graphics.FromImage(bitCheck);

						// draw this into the copy graphics object
						CheckBoxRenderer.DrawCheckBox(g, new Point(0, 0), checkState);
						g.Dispose();

						// draw the scaled down copy of graphics to the passed in
						GP.DrawImage(bitCheck, rcCheck.Left, rcCheck.Top, rcCheck.Width, rcCheck.Height);
						bitCheck.Dispose();
					}
					else 
					{
						// Without visual styles, a classic check box of at most 13x13 is drawn,
						// clamped to the cell.
						szImage = new Size(Math.Min(szImage.Width, rcItem.Width), Math.Min(szImage.Height, rcItem.Height));
						rcCheck = AlignRectangle(szImage, rcItem, checkAlign);
						ControlPaint.DrawCheckBox(GP, rcCheck, ctrlState);
					}
					break;
				}
				// Picks one of the three custom images from the button state; if that image is
				// null the cell stays empty.
				case enumCheckBox.Custom:
				{
					// get the correct image
					if ((ctrlState & ButtonState.Inactive) != 0) imgBox = ImageCheckDisabled;
					else if ((ctrlState & ButtonState.Checked) != 0) imgBox = ImageCheckDown;
					else imgBox = ImageCheckUp;

					// check for null
					if (imgBox != null)
					{
						szImage = imgBox.Size;
						rcCheck = AlignRectangle(szImage, rcItem, checkAlign);
						GP.DrawImage(imgBox, rcCheck.Left, rcCheck.Top, rcCheck.Width, rcCheck.Height);
					}
					break;
				}
			}
		}
		
		#endregion public interface
		
		#region EDIT methods
		
		/// <summary>
		/// Reacts to a node's selection changing, but only for changes outside OnKeyDown. In
		/// multi-select mode it just records in m_bSelectedNodes that some node is selected. In
		/// single-select mode a newly selected node that is not current clears the other selections
		/// and becomes current. Deselections are not acted on.
		/// </summary>
		public virtual void OnSelectedChanged(zalvevikNodeItem objItem)
		{
			if (m_bIsSelectedByUser)
			{
				if (MultiSelect)
				{
					if (objItem.Selected)
					{
						m_bSelectedNodes = true;
					}
				}
				else if (objItem.Selected && m_currNodeItem != objItem)
				{
					UnselectNodes();
					SetCurrentNodeItem(objItem);
				}
			}
		}
		/// <summary>
		/// Enter writes the edit text back to the current node, hides the editor and returns focus
		/// to the list; Escape does the same without writing. Any other key widens the box to the
		/// measured text plus 8, but never past 3 pixels inside the list. Example: Left 100 and
		/// text 150 wide give 158; with the list's right edge at 200 this is clamped to 97.
		/// KeyPress comes before the character is inserted, so the measured text is the text before
		/// this key.
		/// </summary>
		private void OnEditKeyPress(object sender,  KeyPressEventArgs e)
		{
			Graphics g = null;
			int nWidth = 0;
			
			switch (e.KeyChar)
			{
				case '\r':
					WriteBackText(m_currNodeItem);
					m_objEdit.Visible = false;
					Focus();
					break;

				case '\x1B':
					m_objEdit.Visible = false;
					Focus();
					break;

				default:
					g = CreateGraphics();
					nWidth = (int) g.MeasureString(m_objEdit.Text, m_objEdit.Font).Width + 8;
					if (m_objEdit.Left + nWidth > m_rcBoundList.Right - 3) 
						nWidth = m_rcBoundList.Right - m_objEdit.Left - 3;
					m_objEdit.Width = nWidth;
					g.Dispose();
					g = null;
					break;
			}
		}
		
		#endregion END EDIT methods
		
		#region control overrides

		#region paint overrides
		#endregion paint overrides
		#region mouse, keyboard and window overrides

		/// <summary>
		/// Reads the pointer position at the time of the event. A header hit either sets
		/// m_nDragColumn, when the pointer is on a sizer, or raises HeaderDoubleClick. An item hit
		/// toggles expansion unless it lands on a line sizer, the plus/minus button or a check box.
		/// NodeDoubleClick is raised for every item-area double-click, even when no node is under
		/// the pointer.
		/// </summary>
		protected override void OnDoubleClick(EventArgs e)
		{
			// declare local variables
			zalvevikNodeItem objItem = null;
			Rectangle rcButton = Rectangle.Empty;
			Rectangle rcItem = Rectangle.Empty;
			Point ptLine = Point.Empty;
			Point ptMouse = PointToClient(Control.MousePosition);
			bool bHeaderDrag = false;
			bool bMouseInSizer = false;
			int nColumn = -1;
			Graphics g = null;

			// check list for point
			if (m_rcBoundList.Contains(ptMouse))
			{
				// check for header 
				nColumn = HeaderFromPoint(ptMouse, m_nHorzValue);
				if (nColumn != -1) 
				{
					// check for header dragging
					bHeaderDrag = MouseInHeaderSizer(ptMouse, m_nHorzValue, ref ptLine, ref m_nDragColumn);
					
					// check for header double click
					if (!bHeaderDrag) 
					{
						m_eventColumnArgs.Column = nColumn;
						OnHeaderDoubleClick(m_eventColumnArgs);
					}
				}
				else 
				{
					// check for item double or expand node
					bMouseInSizer = MouseInLineSizer(ptMouse, ref rcButton, ref objItem);
					nColumn = CellFromPoint(objItem, rcButton, m_nHorzValue, ptMouse, ref rcItem);

					// if pre-column, jump to correct location
					if (PreColumnType != enumPreColumnType.None)
					{
						rcButton.X += PreColumnWidth;
						rcButton.Width -= PreColumnWidth;
					}

					if (objItem != null)
					{
						// When the body text is shown, the cell height is reduced by HeightOffset
						// before the plus/minus and check-box hit tests below.
						if (objItem.BodyVisible && objItem.HeightOffset > 0) rcItem.Height -= objItem.HeightOffset;
						if (!bMouseInSizer)
						{
							if (!CheckPlusMinus(objItem, rcItem, ptMouse, false))
								if (!PointInCheckBox(objItem, nColumn, rcItem, ptMouse))
								{
									// A Graphics is created only for Toggle and released right
									// away.
									g = this.CreateGraphics();
									Toggle(g, objItem);
									g.Dispose();
									g = null;
								}
						}
					}

					// fire event notification
					m_eventNodeDoubleClickArgs.Item = objItem;
					m_eventNodeDoubleClickArgs.Column = nColumn;
					OnNodeDoubleClick(m_eventNodeDoubleClickArgs);
				}
			}
						
			// base call
			base.OnDoubleClick(e);
		}
		/// <summary>
		/// Drag coordinates are in screen space, so they are converted first; any effect is allowed
		/// only over the list area, and elsewhere the effect is left as the base call set it.
		/// </summary>
		protected override void OnDragOver(DragEventArgs drgevent)
		{
			// zalvevikLocalVariables
			Point ptMouse = PointToClient(new Point(drgevent.X, drgevent.Y));

			// base call
			base.OnDragOver(drgevent);

			if (m_rcBoundList.Contains(ptMouse)) drgevent.Effect = DragDropEffects.All;
		}
		/// <summary>
		/// Raises DropList with the node found under the drop point, using the reused args object.
		/// </summary>
		protected override void OnDragDrop(DragEventArgs drgevent)
		{
			// declare local variables 
			Rectangle rcLine = Rectangle.Empty;
			Point ptMouse = PointToClient(new Point(drgevent.X, drgevent.Y));
			
			// base call
			base.OnDragDrop(drgevent);

			if (m_rcBoundList.Contains(ptMouse))
			{
				// fill out the eventargs
				m_eventDropListArgs.Item = NodeFromPoint(ptMouse, ref rcLine);
			
				// fire the event
				OnDropList(m_eventDropListArgs);
			}
		}
		/// <summary>
		/// Creates the editor's handle early so the first edit does not have to create it; skipped
		/// in the designer, and the editor stays hidden.
		/// </summary>
		protected override void OnHandleCreated(EventArgs e)
		{
			if (!this.DesignMode && !m_objEdit.IsHandleCreated)
			{
				m_objEdit.BorderStyle = BorderStyle.FixedSingle;
				m_objEdit.CreateControl();
				m_objEdit.Visible = false;
			}

			// raise base function
			base.OnHandleCreated(e);
		}
		/// <summary>
		/// Repaints so that drawing that depends on focus is updated when focus arrives or leaves.
		/// </summary>
		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			Invalidate();
		}
		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus(e);
			Invalidate();
		}
		/// <summary>
		/// Marks Page Up, Page Down, Up and Down, with or without Shift, as input keys so they
		/// reach OnKeyDown instead of moving focus to another control.
		/// </summary>
		protected override bool IsInputKey(Keys keyData)
		{
			switch (keyData)
			{
				case Keys.Prior:
				case Keys.Next:
				case Keys.Up:
				case Keys.Down:
				case Keys.Shift | Keys.Prior:
				case Keys.Shift | Keys.Next:
				case Keys.Shift | Keys.Up:
				case Keys.Shift | Keys.Down:
					return true;
				default:
					return base.IsInputKey(keyData);
			}
		}

		/// <summary>
		/// Each key case chooses a target node and scrolls with SetVScrollValue; after the switch,
		/// a target that differs from the current node becomes current and selected. Without a
		/// Shift range selection, the other nodes are unselected first. An empty list returns
		/// before any Graphics is created. m_bIsSelectedByUser stays false for the whole switch so
		/// that OnSelectedChanged ignores these changes.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			// declare local variables
			zalvevikNodeItem objNode = null;
			Graphics g = null;
			bool bSelection = false;

			// check for nulls
			if (m_topNodeItem == null) return;

			// set the easy assignments
			objNode = m_currNodeItem;
			g = CreateGraphics();

			// set flag
			m_bIsSelectedByUser = false;

			// determine course setting
			switch (e.KeyData)
			{
				case Keys.Prior:
				{
					// If the current node has been scrolled out of view, the list is first
					// scrolled back to the page found for it by FirstNodeInViewport.
					if (!IsNodeItemInViewport(g, m_currNodeItem) && m_currNodeItem != null)
					{
						SetVScrollValue(this, ScrollEventType.ThumbPosition, 
							GetIndexFromNode(FirstNodeInViewport(g, m_currNodeItem)), null);
					}
					if (IsNodeItemInViewport(g, m_currNodeItem))
					{
						// check if current node is at the head of the list
						objNode = m_topNodeItem;
						// When the current node is already the top visible node, the target
						// becomes the first node of the page found from the previous visible node,
						// and the list scrolls up one page.
						if (objNode == m_currNodeItem)
						{
							// locally do the work since default logic doesn't work
							objNode = FirstNodeInViewport(g, objNode.PrevVisibleNode());
							SetVScrollValue(this, ScrollEventType.LargeDecrement, -1, objNode);
						}				
					}
					else 
					{
						// find first node
						objNode = FirstNodeInViewport(g, m_currNodeItem);
						SetVScrollValue(this, ScrollEventType.ThumbPosition, GetIndexFromNode(objNode), null);				
					}
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Prior))
					{
						ContinuousSelection(objNode, enumSelDirection.Up);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				case Keys.Next:
				{
					// determine if need to scroll into position first
					if (!IsNodeItemInViewport(g, m_currNodeItem) && m_currNodeItem != null)
					{
						SetVScrollValue(this, ScrollEventType.ThumbPosition, 
							GetIndexFromNode(FirstNodeInViewport(g, m_currNodeItem)), null);
					}
					if (IsNodeItemInViewport(g, m_currNodeItem))
					{
						// check if current node is at the end of the list
						objNode = LastNodeInViewport(g, m_topNodeItem);
						// When the current node is already the last visible node, the target
						// becomes the last node of the page found from the next visible node, and
						// the list scrolls down one page.
						if (objNode == m_currNodeItem) 
						{
							// locally do the work since default logic doesn't work
							objNode = LastNodeInViewport(g, objNode.NextVisibleNode());
							SetVScrollValue(this, ScrollEventType.LargeIncrement, -1, objNode);
						}
					}
					else 
					{
						// find last node
						objNode = (m_currNodeItem == null) ? FindFirstNode() : m_currNodeItem;
						objNode = LastNodeInViewport(g, objNode);
						SetVScrollValue(this, ScrollEventType.ThumbPosition, GetIndexFromNode(FirstNodeInViewport(g, objNode)), null);				
					}
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Next))
					{
						ContinuousSelection(objNode, enumSelDirection.Down);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				case Keys.Down:
				case Keys.Shift | Keys.Down:
				{
					// determine if need to scroll into position first
					if (!IsNodeItemInViewport(g, m_currNodeItem) && m_currNodeItem != null)
					{
						SetVScrollValue(this, ScrollEventType.ThumbPosition, 
							GetIndexFromNode(FirstNodeInViewport(g, m_currNodeItem)), null);
					}
					
					// select the next thing
					objNode = (m_currNodeItem == null) ? FindFirstNode() : m_currNodeItem.NextVisibleNode();
					if (objNode == null) objNode = m_currNodeItem;
					else if (!IsNodeItemInViewport(g, objNode))
					{
						// Scrolls one line only when the new node is not already visible.
						SetVScrollValue(this, ScrollEventType.SmallIncrement, -1, objNode);
					}
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Down))
					{
						ContinuousSelection(objNode, enumSelDirection.Down);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				case Keys.Up:
				case Keys.Shift | Keys.Up:
				{
					// determine if need to scroll into position first
					if (!IsNodeItemInViewport(g, m_currNodeItem) && m_currNodeItem != null)
					{
						SetVScrollValue(this, ScrollEventType.ThumbPosition, 
							GetIndexFromNode(FirstNodeInViewport(g, m_currNodeItem)), null);
					}
					
					// select the next thing
					if (m_currNodeItem != null) objNode = m_currNodeItem.PrevVisibleNode();
					if (objNode == null) objNode = m_currNodeItem;
					else if (!IsNodeItemInViewport(g, objNode))
					{
						SetVScrollValue(this, ScrollEventType.SmallDecrement, -1, null);
					}
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Up))
					{
						ContinuousSelection(objNode, enumSelDirection.Up);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}	
				case Keys.Shift | Keys.Next:
				{
					// determine if need to scroll into position first
					if (!IsNodeItemInViewport(g, m_currNodeItem) && m_currNodeItem != null)
					{
						SetVScrollValue(this, ScrollEventType.ThumbPosition, 
							GetIndexFromNode(FirstNodeInViewport(g, m_currNodeItem)), null);
					}
					if (IsNodeItemInViewport(g, m_currNodeItem))
					{
						objNode = LastNodeInViewport(g, m_topNodeItem);
						if (objNode == m_currNodeItem)
						{
							// locally do the work since default logic doesn't work
							objNode = LastNodeInViewport(g, objNode.NextVisibleNode());
							SetVScrollValue(this, ScrollEventType.LargeIncrement, -1, objNode);
						}				
					}
					else 
					{
						// find last node
						objNode = (m_currNodeItem == null) ? FindFirstNode() : m_currNodeItem;
						objNode = LastNodeInViewport(g, objNode);
						SetVScrollValue(this, ScrollEventType.ThumbPosition, GetIndexFromNode(FirstNodeInViewport(g, objNode)), null);				
					}
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Next)) 
					{
						ContinuousSelection(objNode, enumSelDirection.Down);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				case Keys.Shift | Keys.Prior:
				{
					// determine if need to scroll into position first
					if (!IsNodeItemInViewport(g, m_currNodeItem) && m_currNodeItem != null)
					{
						SetVScrollValue(this, ScrollEventType.ThumbPosition, 
							GetIndexFromNode(FirstNodeInViewport(g, m_currNodeItem)), null);
					}
					if (IsNodeItemInViewport(g, m_currNodeItem))
					{
						objNode = m_topNodeItem;
						if (objNode == m_currNodeItem)
						{
							// locally do the work since default logic doesn't work
							objNode = FirstNodeInViewport(g, objNode.PrevVisibleNode());
							SetVScrollValue(this, ScrollEventType.LargeDecrement, -1, objNode);
						}				
					}
					else 
					{
						// find first node
						objNode = FirstNodeInViewport(g, m_currNodeItem);
						SetVScrollValue(this, ScrollEventType.ThumbPosition, GetIndexFromNode(objNode), null);				
					}
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Prior))
					{
						ContinuousSelection(objNode, enumSelDirection.Up);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				// Home with Shift or Control jumps to the first node and scrolls to the top; in
				// multi-select mode Shift selects the range upwards.
				case Keys.Shift | Keys.Home:
				case Keys.Control | Keys.Home:
				{
					objNode = FindFirstNode();
					SetVScrollValue(this, ScrollEventType.First, -1, null);
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.Home))
					{
						ContinuousSelection(objNode, enumSelDirection.Up);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				case Keys.Shift | Keys.End:
				case Keys.Control | Keys.End:
				{
					objNode = FindLastNode();
					SetVScrollValue(this, ScrollEventType.Last, -1, null);
					if (MultiSelect && e.KeyData == (Keys.Shift | Keys.End))
					{
						ContinuousSelection(objNode, enumSelDirection.Down);
						bSelection = m_bSelectedNodes = true;
					}
					break;
				}
				// Enter toggles the current node only when no multi-selection is active and the
				// node is visible.
				case Keys.Return:
				{
					// expand or collapse the node?
					if (!m_bSelectedNodes && IsNodeItemInViewport(g, m_currNodeItem))
					{
						Toggle(g, m_currNodeItem);
					}
					break;
				}
			}

			// check if also moving the focus rectangle - happens in every case
			if (objNode != m_currNodeItem) 
			{
				if (!bSelection)
				{
					UnselectNodes();
					m_enumSelDirection = enumSelDirection.None;
				}
				SetCurrentNodeItem(objNode);
				// m_bIsSelectedByUser is still false here, so OnSelectedChanged ignores this
				// selection.
				m_currNodeItem.Selected = true;
				Invalidate();
			}

			g.Dispose();
			g = null;
			m_bIsSelectedByUser = true;

			// make the base call
			base.OnKeyDown(e);
		}
		/// <summary>
		/// Resets the last hovered header to its normal look when the pointer leaves the control.
		/// </summary>
		protected override void OnMouseLeave(EventArgs e)
		{
			// turn off down and over flags
			SetColumnHeader(m_nMouseColHeader, enumColHeaderStatus.None);
			
			// base call
			base.OnMouseLeave(e);
		}
		#endregion mouse, keyboard and window overrides
		#endregion commom control overrides
	}
	#endregion zalvevikListControl
}
