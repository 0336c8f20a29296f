/*
 * Layout, hit test, painting and style presets of the explorer bar. ArrangeLists gives every list
 * its header and body rectangle and every item its rectangle, in content coordinates (the
 * Explorer and MultiColumn layouts scroll them with a scroll bar at the right; the Outlook layout
 * scrolls its content area by itself), and places the Panel lists' controls. Painting and the hit test read
 * those rectangles, so both always agree. All drawing goes through ZalvevikControlPaint.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Zalvevik.Drawing;

namespace Zalvevik.WinControl.ExplorerBar
{
	public partial class zalvevikExplorerBar
	{
		#region Constants
		private const int SPLITTER_HEIGHT = 8;
		private const int BODY_PADDING = 4;
		private const int ARROW_SIZE = 16;
		#endregion

		private enum HitPart { None, Header, Body, Item, NavUp, NavDown }

		#region Member Variables
		private bool m_bArranging = false;
		private Rectangle m_rcContent = Rectangle.Empty;
		private Rectangle m_rcSplitter = Rectangle.Empty;
		private Rectangle m_rcStrip = Rectangle.Empty;
		private Rectangle m_rcNavUp = Rectangle.Empty;
		private Rectangle m_rcNavDown = Rectangle.Empty;
		#endregion

		private bool IsOutlook
		{
			get
			{
				return m_enumControlType == enumControlType.Outlook;
			}
		}

		/// <summary>
		/// How far the Explorer and MultiColumn layouts are scrolled down.
		/// </summary>
		private int ScrollY
		{
			get
			{
				return m_objScrollBar.Visible ? m_objScrollBar.Value : 0;
			}
		}

		private bool IsSidebar
		{
			get
			{
				return IsOutlook && m_enumControlStyle == enumControlStyle.Sidebar;
			}
		}

		#region Methods - Layout
		private void ArrangeLists()
		{
			if (m_bArranging)
				return;
			m_bArranging = true;
			try
			{
				Rectangle rcInner = ClientRectangle;
				int nBorder = zalvevikControl.BorderWidth(m_enumBorderType);
				rcInner.Inflate(-nBorder, -nBorder);
				m_objScrollBar.Visible = false;
				if (IsOutlook)
					ArrangeOutlook(rcInner);
				else
					ArrangeExplorer(rcInner);
				PlacePanels();
			}
			finally
			{
				m_bArranging = false;
			}
		}

		/// <summary>
		/// Lists one under the other, ListMargin apart; an expanded list's body holds its items or
		/// PanelHeight for its controls, and the footer image follows it. Lists taller than the bar
		/// are laid out again beside the scroll bar.
		/// </summary>
		private void ArrangeExplorer(Rectangle rcInner)
		{
			int nHeight = StackLists(rcInner.X, rcInner.Y, rcInner.Width);
			if (nHeight > rcInner.Height)
			{
				int nBarWidth = SystemInformation.VerticalScrollBarWidth;
				nHeight = StackLists(rcInner.X, rcInner.Y, rcInner.Width - nBarWidth);
				m_objScrollBar.Bounds = new Rectangle(rcInner.Right - nBarWidth, rcInner.Y, nBarWidth, rcInner.Height);
				m_objScrollBar.Maximum = nHeight - 1;
				m_objScrollBar.LargeChange = Math.Max(1, rcInner.Height);
				m_objScrollBar.SmallChange = Math.Max(1, m_nListHeight);
				m_objScrollBar.Value = Math.Min(m_objScrollBar.Value, nHeight - rcInner.Height);
				m_objScrollBar.Visible = true;
			}
		}

		/// <summary>
		/// Places the lists from (xLeft, yTop) in a width and returns the height they take.
		/// </summary>
		private int StackLists(int xLeft, int yTop, int nWidth)
		{
			int x = xLeft + m_nListMargin, w = Math.Max(0, nWidth - 2 * m_nListMargin);
			int y = yTop + m_nListMargin;
			foreach (zalvevikExplorerList objList in m_arrLists)
			{
				objList.HeaderRect = new Rectangle(x, y, w, m_nListHeight);
				y += m_nListHeight;
				int h = 0;
				if (objList.Expanded)
					h = objList.Panel ? objList.PanelHeight : LayoutItems(objList, new Rectangle(x, y, w, 0), m_enumControlType == enumControlType.MultiColumn);
				objList.BodyRect = new Rectangle(x, y, w, h);
				y += h + m_nListMargin;
				if (objList.Expanded && m_imgListFooter != null)
					y += m_imgListFooter.Height;
			}
			return y - yTop;
		}

		/// <summary>
		/// Navigation pane: the selected list fills the top, then a splitter, the full bars and the
		/// strip of small buttons. Side bar: the bars up to the selected one at the top, the rest
		/// at the bottom, the selected list's items between.
		/// </summary>
		private void ArrangeOutlook(Rectangle rcInner)
		{
			int nCount = m_arrLists.Count, nSelected = SelectedList, yTop = rcInner.Y, yBottom = rcInner.Bottom;
			m_rcSplitter = m_rcStrip = Rectangle.Empty;
			if (IsSidebar)
			{
				for (int i = 0; i < nCount; i++)
				{
					if (i <= nSelected)
					{
						m_arrLists[i].HeaderRect = new Rectangle(rcInner.X, yTop, rcInner.Width, m_nListHeight);
						yTop += m_nListHeight;
					}
				}
				for (int i = nCount - 1; i > nSelected; i--)
				{
					yBottom -= m_nListHeight;
					m_arrLists[i].HeaderRect = new Rectangle(rcInner.X, yBottom, rcInner.Width, m_nListHeight);
				}
			}
			else if (nCount > 0)
			{
				int nLarge = m_nFixedBars > 0 ? Math.Min(nCount, Math.Max(0, m_nFixedBars - 1)) : nCount;
				if (nCount > nLarge)
				{
					yBottom -= m_nListHeight;
					m_rcStrip = new Rectangle(rcInner.X, yBottom, rcInner.Width, m_nListHeight);
					int nWidth = Math.Min(m_nListHeight, rcInner.Width / (nCount - nLarge));
					for (int i = nLarge; i < nCount; i++)
						m_arrLists[i].HeaderRect = new Rectangle(rcInner.X + (i - nLarge) * nWidth, yBottom, nWidth, m_nListHeight);
				}
				yBottom -= nLarge * m_nListHeight;
				for (int i = 0; i < nLarge; i++)
					m_arrLists[i].HeaderRect = new Rectangle(rcInner.X, yBottom + i * m_nListHeight, rcInner.Width, m_nListHeight);
				yBottom -= SPLITTER_HEIGHT;
				m_rcSplitter = new Rectangle(rcInner.X, yBottom, rcInner.Width, SPLITTER_HEIGHT);
			}
			m_rcContent = new Rectangle(rcInner.X, yTop, rcInner.Width, Math.Max(0, yBottom - yTop));
			m_rcNavUp = m_rcNavDown = Rectangle.Empty;
			for (int i = 0; i < nCount; i++)
				m_arrLists[i].BodyRect = i == nSelected ? m_rcContent : Rectangle.Empty;
			if (nSelected >= 0 && !m_arrLists[nSelected].Panel)
			{
				zalvevikExplorerList objList = m_arrLists[nSelected];
				int nOverflow = ContentOverflow(objList), nSize = m_nNavButtonSize;
				m_nContentScroll = Math.Min(m_nContentScroll, nOverflow);
				m_nContentTarget = Math.Min(m_nContentTarget, nOverflow);
				LayoutItems(objList, new Rectangle(m_rcContent.X, m_rcContent.Y - m_nContentScroll, m_rcContent.Width, 0), IsSidebar);
				if (m_nContentScroll > 0)
					m_rcNavUp = new Rectangle(m_rcContent.Right - nSize - 2, m_rcContent.Y + 2, nSize, nSize);
				if (m_nContentScroll < nOverflow)
					m_rcNavDown = new Rectangle(m_rcContent.Right - nSize - 2, m_rcContent.Bottom - nSize - 2, nSize, nSize);
			}
		}

		/// <summary>
		/// How far the selected list's items reach below the Outlook content area.
		/// </summary>
		private int ContentOverflow(zalvevikExplorerList objList)
		{
			return Math.Max(0, LayoutItems(objList, new Rectangle(m_rcContent.X, m_rcContent.Y, m_rcContent.Width, 0), IsSidebar) - m_rcContent.Height);
		}

		/// <summary>
		/// Gives the items their rectangles from the top of rcBody and returns the body height.
		/// Rows hold the image left of the text; cells (bCells) the image above it, side by side
		/// when MultiColumns is on.
		/// </summary>
		private int LayoutItems(zalvevikExplorerList objList, Rectangle rcBody, bool bCells)
		{
			int nCount = objList.Items.Count;
			Size szImage = m_objItemImages != null ? m_objItemImages.ImageSize : Size.Empty;
			int nTextHeight = ItemFontFor(objList, false).Height;
			int nColumns = 1, nCellWidth = Math.Max(0, rcBody.Width - 2 * BODY_PADDING);
			if (bCells && m_bMultiColumns && m_enumControlType == enumControlType.MultiColumn)
			{
				nColumns = Math.Max(1, nCellWidth / Math.Max(szImage.Width + 16, 64));
				nCellWidth /= nColumns;
			}
			objList.ItemRects = new Rectangle[nCount];
			int y = rcBody.Y + BODY_PADDING;
			for (int i = 0; i < nCount; i++)
			{
				int nHeight;
				if (bCells)
					nHeight = szImage.Height + 4 + (m_bWordWrap ? 2 : 1) * nTextHeight + m_nItemHeightOffset;
				else
				{
					nHeight = Math.Max(nTextHeight, szImage.Height) + m_nItemHeightOffset;
					Image imgBack = objList.Items[i].BackgroundImage;
					if (imgBack != null && m_enumControlType == enumControlType.Explorer)
						nHeight = Math.Max(nHeight, imgBack.Height);
				}
				int nColumn = i % nColumns;
				objList.ItemRects[i] = new Rectangle(rcBody.X + BODY_PADDING + nColumn * nCellWidth, y, nCellWidth, nHeight);
				if (nColumn == nColumns - 1 || i == nCount - 1)
					y += nHeight;
			}
			return y + BODY_PADDING - rcBody.Y;
		}

		/// <summary>
		/// Shows a Panel list's controls over its body when the list is open (Explorer) or
		/// selected (Outlook); every other list stays hidden, since the bar draws it.
		/// </summary>
		private void PlacePanels()
		{
			Point ptScroll = new Point(0, -ScrollY);
			foreach (zalvevikExplorerList objList in m_arrLists)
			{
				bool bShow = objList.Panel && objList.BodyRect.Height > 0;
				if (bShow)
				{
					Rectangle rcPanel = objList.BodyRect;
					if (!IsOutlook)
						rcPanel.Height -= 1;
					rcPanel.Offset(ptScroll);
					objList.Bounds = rcPanel;
				}
				objList.Visible = bShow;
			}
		}
		#endregion

		#region Methods - Hit Test
		/// <summary>
		/// The list and item under a point of the client area (-1 where none) and the part hit.
		/// </summary>
		private HitPart HitTest(Point pt, out int nList, out int nItem)
		{
			nList = nItem = -1;
			if (IsOutlook)
			{
				if (m_rcNavUp.Contains(pt))
					return HitPart.NavUp;
				if (m_rcNavDown.Contains(pt))
					return HitPart.NavDown;
			}
			else
				pt.Offset(0, ScrollY);
			for (int i = 0; i < m_arrLists.Count; i++)
			{
				zalvevikExplorerList objList = m_arrLists[i];
				if (objList.HeaderRect.Contains(pt) && (!IsOutlook || !m_rcContent.Contains(pt)))
				{
					nList = i;
					return HitPart.Header;
				}
				if (objList.BodyRect.Contains(pt))
				{
					nList = i;
					for (int k = 0; k < objList.ItemRects.Length && !objList.Panel; k++)
					{
						if (objList.ItemRects[k].Contains(pt))
						{
							nItem = k;
							return HitPart.Item;
						}
					}
					return HitPart.Body;
				}
			}
			return HitPart.None;
		}
		#endregion

		#region Methods - Painting
		protected override void OnPaintBackground(PaintEventArgs e)
		{
			if (m_clrBackColorTo.IsEmpty)
				base.OnPaintBackground(e);
			else
				ZalvevikControlPaint.DrawBackground(e.Graphics, ClientRectangle, BackColor, m_clrBackColorTo, m_enumBackFillType);
		}

		/// <summary>
		/// The first paint raises FirstDraw before anything is laid out, so the lists its handlers
		/// add are drawn in the same paint.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			if (!m_bFirstDrawn)
			{
				m_bFirstDrawn = true;
				if (FirstDraw != null)
					FirstDraw(this, new FirstDrawEventArgs());
				ArrangeLists();
			}
			Graphics g = e.Graphics;
			if (IsOutlook)
				PaintOutlook(g);
			else
			{
				g.TranslateTransform(0, -ScrollY);
				for (int i = 0; i < m_arrLists.Count; i++)
					PaintExplorerList(g, i);
				g.ResetTransform();
			}
			ZalvevikControlPaint.DrawBorder(g, m_enumBorderType, m_clrBorderColor, ClientRectangle);
			base.OnPaint(e);
		}

		private void PaintExplorerList(Graphics g, int nList)
		{
			zalvevikExplorerList objList = m_arrLists[nList];
			Rectangle rcHeader = objList.HeaderRect;
			bool bOver = m_nOverList == nList && m_nOverItem < 0;
			if (m_imgListHeader != null && m_enumControlType == enumControlType.Explorer)
				DrawImage(g, m_imgListHeader, rcHeader, ContentAlignment.TopLeft, Point.Empty);
			else
				PaintHeaderBack(g, rcHeader, Pick(bOver, m_clrListBackColorOver, m_clrListBackColor), Pick(bOver, m_clrListBackColorOverTo, m_clrListBackColorTo));

			// image, arrow and title
			Image imgList = objList.Image != null && m_enumControlType == enumControlType.Explorer ? objList.Image : ImageAt(m_objListImages, objList.ImageIndex);
			Rectangle rcArrow = AlignBox(new Size(ARROW_SIZE, ARROW_SIZE), rcHeader, m_enumArrowAlign);
			bool bArrowLeft = rcArrow.X < rcHeader.X + rcHeader.Width / 2;
			int xText = (bArrowLeft ? rcArrow.Right : rcHeader.X) + 6;
			if (imgList != null)
			{
				Rectangle rcImage = new Rectangle(bArrowLeft ? rcArrow.Right : rcHeader.X, Math.Min(rcHeader.Y, rcHeader.Bottom - imgList.Height), rcHeader.Width, Math.Max(rcHeader.Height, imgList.Height));
				DrawImage(g, imgList, rcImage, imgList.Height > rcHeader.Height ? ContentAlignment.BottomLeft : ContentAlignment.MiddleLeft, m_ptListImageOffset);
				xText = rcImage.X + m_ptListImageOffset.X + imgList.Width + 4;
			}
			if (m_nListTextIndent > 0)
				xText = rcHeader.X + m_nListTextIndent;
			PaintArrow(g, rcArrow, objList.Expanded);
			Rectangle rcText = new Rectangle(xText, rcHeader.Y, (bArrowLeft ? rcHeader.Right : rcArrow.X) - xText, rcHeader.Height);
			DrawText(g, objList.Title, bOver ? ListFontOver : ListFont, Pick(bOver, m_clrListForeColorOver, m_clrListForeColor), ContentAlignment.MiddleLeft, false, rcText);

			if (!objList.Expanded)
				return;
			Rectangle rcBody = objList.BodyRect;
			bool bOwn = !objList.Panel && objList.HasBackColor;
			ZalvevikControlPaint.DrawBackground(g, rcBody, bOwn ? objList.BackColor : m_clrItemBackColor, bOwn ? objList.BackColorTo : m_clrItemBackColorTo,
				objList.FillType != enumFillType.Default ? objList.FillType : enumFillType.Vertical);
			PaintItems(g, nList, m_enumControlType == enumControlType.MultiColumn);
			if (m_bListOutline)
			{
				using (Pen objPen = new Pen(m_clrListOutlineColor.IsEmpty ? Color.White : m_clrListOutlineColor))
					g.DrawRectangle(objPen, rcBody.X, rcBody.Y, rcBody.Width - 1, rcBody.Height - 1);
			}
			if (m_imgListFooter != null)
				DrawImage(g, m_imgListFooter, new Rectangle(rcBody.X, rcBody.Bottom, rcBody.Width, m_imgListFooter.Height), ContentAlignment.TopLeft, Point.Empty);
		}

		/// <summary>
		/// Header fill with the ListLeftNotch and ListRightNotch corners cut off, then its border.
		/// </summary>
		private void PaintHeaderBack(Graphics g, Rectangle rc, Color clrFrom, Color clrTo)
		{
			if (m_nListLeftNotch <= 0 && m_nListRightNotch <= 0)
			{
				ZalvevikControlPaint.PaintBorderArea(g, rc, clrFrom, clrTo, m_enumListFillType, m_clrListBorderColor, m_enumListBorderType);
				return;
			}
			using (GraphicsPath objPath = new GraphicsPath())
			{
				objPath.AddPolygon(new Point[] { new Point(rc.X + m_nListLeftNotch, rc.Y), new Point(rc.Right - m_nListRightNotch, rc.Y),
					new Point(rc.Right, rc.Y + m_nListRightNotch), new Point(rc.Right, rc.Bottom), new Point(rc.X, rc.Bottom), new Point(rc.X, rc.Y + m_nListLeftNotch) });
				using (Region objRegion = new Region(objPath))
					ZalvevikControlPaint.FillRegion(g, clrFrom, clrTo, m_enumListFillType, rc, objRegion);
			}
		}

		private void PaintArrow(Graphics g, Rectangle rcArrow, bool bExpanded)
		{
			Image imgArrow = bExpanded ? m_imgArrowUp : m_imgArrowDown;
			if (imgArrow != null)
				DrawImage(g, imgArrow, rcArrow, ContentAlignment.MiddleCenter, m_ptArrowOffset);
			else
			{
				rcArrow.Offset(m_ptArrowOffset);
				ZalvevikControlPaint.DrawArrow(g, m_enumArrowStyle == enumArrowStyle.Dark ? enumArrowType.LineType2 : enumArrowType.LineType1,
					bExpanded ? enumArrowDirection.Up : enumArrowDirection.Down, m_clrArrowColor, false, rcArrow);
			}
		}

		/// <summary>
		/// Items of a list at the rectangles the layout gave them: background (image, own colours,
		/// or the hover and selection colours), image, then text.
		/// </summary>
		private void PaintItems(Graphics g, int nList, bool bCells)
		{
			zalvevikExplorerList objList = m_arrLists[nList];
			for (int i = 0; i < objList.Items.Count && i < objList.ItemRects.Length; i++)
			{
				zalvevikExplorerItem objItem = objList.Items[i];
				Rectangle rc = objList.ItemRects[i];
				bool bOver = m_nOverList == nList && m_nOverItem == i;
				bool bSelected = m_nSelList == nList && m_nSelItem == i;
				bool bLit = bOver || bSelected;
				if (objItem.BackgroundImage != null && m_enumControlType == enumControlType.Explorer)
				{
					if (m_enumHighlightType == enumHighlightType.Image && !bLit)
						DrawDimmed(g, objItem.BackgroundImage, rc);
					else
						DrawImage(g, objItem.BackgroundImage, rc, ContentAlignment.TopLeft, Point.Empty);
				}
				else if (!objItem.BackColor.IsEmpty)
					ZalvevikControlPaint.DrawBackground(g, rc, objItem.BackColor, objItem.BackColorTo, enumFillType.Vertical);
				if (m_enumHighlightType == enumHighlightType.Colors && bLit)
				{
					Color clrBack = bSelected && !m_clrItemBackColorSelect.IsEmpty ? m_clrItemBackColorSelect : (bOver ? m_clrItemBackColorOver : Color.Empty);
					Color clrBorder = bSelected && !m_clrItemBorderColorSelect.IsEmpty ? m_clrItemBorderColorSelect : m_clrItemBorderColor;
					ZalvevikControlPaint.DrawBackground(g, rc, clrBack, Color.Empty, enumFillType.Solid);
					if (!clrBorder.IsEmpty)
						ZalvevikControlPaint.DrawBorder(g, enumBorderType.Regular, clrBorder, rc);
				}

				Image imgItem = ImageAt(m_objItemImages, objItem.ImageIndex);
				Rectangle rcText = rc;
				if (bCells)
				{
					if (imgItem != null)
						DrawImage(g, imgItem, new Rectangle(rc.X, rc.Y + 2, rc.Width, imgItem.Height), ContentAlignment.TopCenter, Point.Empty);
					int nImageHeight = m_objItemImages != null ? m_objItemImages.ImageSize.Height + 4 : 0;
					rcText = new Rectangle(rc.X + 2, rc.Y + nImageHeight, rc.Width - 4, rc.Height - nImageHeight);
				}
				else
				{
					int nImageWidth = m_objItemImages != null ? m_objItemImages.ImageSize.Width : 0;
					if (imgItem != null)
						DrawImage(g, imgItem, new Rectangle(rc.X + 6, rc.Y, nImageWidth, rc.Height), ContentAlignment.MiddleLeft, Point.Empty);
					rcText = new Rectangle(rc.X + 10 + nImageWidth, rc.Y, rc.Width - 12 - nImageWidth, rc.Height);
				}
				Color clrText = ItemColorFor(objList, objItem, bOver);
				if (bSelected && !m_clrItemForeColorSelect.IsEmpty)
					clrText = m_clrItemForeColorSelect;
				DrawText(g, objItem.Text, ItemFontFor(objList, bOver), clrText, bCells ? TopRow(m_enumItemTextAlign) : m_enumItemTextAlign, m_bWordWrap, rcText);
			}
		}

		/// <summary>
		/// The list's own font (FontOver when hovered) comes before the bar's item fonts.
		/// </summary>
		private Font ItemFontFor(zalvevikExplorerList objList, bool bOver)
		{
			if (bOver && objList.FontOver != null)
				return objList.FontOver;
			if (bOver && m_fntItemFontOver != null)
				return m_fntItemFontOver;
			return objList.HasFont ? objList.Font : ItemFont;
		}

		private Color ItemColorFor(zalvevikExplorerList objList, zalvevikExplorerItem objItem, bool bOver)
		{
			if (bOver && !objItem.ForeColorOver.IsEmpty)
				return objItem.ForeColorOver;
			if (bOver && !objList.ForeColorOver.IsEmpty)
				return objList.ForeColorOver;
			if (bOver && !m_clrItemForeColorOver.IsEmpty)
				return m_clrItemForeColorOver;
			if (!objItem.ForeColor.IsEmpty)
				return objItem.ForeColor;
			return objList.HasForeColor ? objList.ForeColor : m_clrItemForeColor;
		}

		/// <summary>
		/// Content area with the selected list, the nav buttons, splitter, bars and strip.
		/// </summary>
		private void PaintOutlook(Graphics g)
		{
			int nSelected = SelectedList;
			if (nSelected >= 0)
			{
				zalvevikExplorerList objList = m_arrLists[nSelected];
				bool bOwn = !objList.Panel && objList.HasBackColor;
				ZalvevikControlPaint.DrawBackground(g, m_rcContent, bOwn ? objList.BackColor : m_clrItemBackColor, bOwn ? objList.BackColorTo : m_clrItemBackColorTo, enumFillType.Vertical);
				GraphicsState objState = g.Save();
				g.SetClip(m_rcContent);
				PaintItems(g, nSelected, IsSidebar);
				g.Restore(objState);
				PaintNavButton(g, m_rcNavUp, enumArrowDirection.Up);
				PaintNavButton(g, m_rcNavDown, enumArrowDirection.Down);
			}
			if (!m_rcSplitter.IsEmpty)
				ZalvevikControlPaint.DrawBackground(g, m_rcSplitter, m_clrSplitterBackColor.IsEmpty ? m_clrListBackColor : m_clrSplitterBackColor,
					m_clrSplitterBackColor.IsEmpty ? m_clrListBackColorTo : m_clrSplitterBackColorTo, m_enumSplitterFillType);
			if (!m_rcStrip.IsEmpty)
				ZalvevikControlPaint.PaintBorderArea(g, m_rcStrip, m_clrListBackColor, m_clrListBackColorTo, m_enumListFillType, m_clrListBorderColor, m_enumListBorderType);
			for (int i = 0; i < m_arrLists.Count; i++)
				PaintBar(g, i, m_rcStrip.Contains(m_arrLists[i].HeaderRect));
		}

		/// <summary>
		/// One list as a full bar (image and title) or a small strip button (small image only),
		/// in the selected or hover colours where they are set.
		/// </summary>
		private void PaintBar(Graphics g, int nList, bool bSmall)
		{
			zalvevikExplorerList objList = m_arrLists[nList];
			Rectangle rc = objList.HeaderRect;
			bool bSelected = nList == SelectedList, bOver = m_nOverList == nList && !m_rcContent.Contains(rc);
			Color clrFrom = m_clrListBackColor, clrTo = m_clrListBackColorTo;
			if (bOver && !m_clrListBackColorOver.IsEmpty)
			{
				clrFrom = m_clrListBackColorOver;
				clrTo = m_clrListBackColorOverTo;
			}
			else if (bSelected && !m_clrListBackColorSelect.IsEmpty)
			{
				clrFrom = m_clrListBackColorSelect;
				clrTo = m_clrListBackColorSelectTo;
			}
			Color clrText = Pick(bSelected, m_clrListForeColorSelect, Pick(bOver, m_clrListForeColorOver, m_clrListForeColor));
			if (!bSmall || bOver || bSelected)
				ZalvevikControlPaint.PaintBorderArea(g, rc, clrFrom, clrTo, m_enumListFillType, m_clrListBorderColor, m_enumListBorderType);
			if (bSmall)
			{
				Image imgSmall = ImageAt(m_objListSmallImages, objList.ImageSmallIndex);
				if (imgSmall != null)
					DrawImage(g, imgSmall, rc, ContentAlignment.MiddleCenter, Point.Empty);
				return;
			}
			Image imgList = ImageAt(m_objListImages, objList.ImageIndex);
			int xText = rc.X + 6;
			if (imgList != null)
			{
				DrawImage(g, imgList, rc, ContentAlignment.MiddleLeft, m_ptListImageOffset);
				xText = rc.X + m_ptListImageOffset.X + imgList.Width + 6;
			}
			DrawText(g, objList.Title, bOver ? ListFontOver : ListFont, clrText, IsSidebar ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft, false,
				IsSidebar ? rc : new Rectangle(xText, rc.Y, rc.Right - xText, rc.Height));
		}

		private void PaintNavButton(Graphics g, Rectangle rc, enumArrowDirection enumDirection)
		{
			if (rc.IsEmpty)
				return;
			ZalvevikControlPaint.PaintBorderArea(g, rc, m_clrNavButtonBackColor, m_clrNavButtonBackColorTo, m_enumNavButtonFillType, m_clrNavButtonBorderColor, m_enumNavButtonBorderType);
			ZalvevikControlPaint.DrawArrow(g, enumArrowType.Solid, enumDirection, m_clrArrowColor, false, rc);
		}

		/// <summary>
		/// Draws an image at its own size with MaskColor transparent.
		/// </summary>
		private void DrawImage(Graphics g, Image img, Rectangle rc, ContentAlignment enumAlign, Point ptOffset)
		{
			ZalvevikControlPaint.DrawPicClip(g, img, m_clrMaskColor, Color.Empty, enumAlign, ptOffset, rc);
		}

		/// <summary>
		/// An item's background image at half strength: the HighlightType.Image look of an item
		/// that is not under the pointer.
		/// </summary>
		private void DrawDimmed(Graphics g, Image img, Rectangle rc)
		{
			using (Bitmap bmp = new Bitmap(img))
			{
				if (!m_clrMaskColor.IsEmpty)
					bmp.MakeTransparent(m_clrMaskColor);
				ZalvevikControlPaint.DrawOpacityImage(g, bmp, enumImageStyle.TopLeft, 0.5, new Rectangle(rc.Location, img.Size));
			}
		}

		private void DrawText(Graphics g, string strText, Font fnt, Color clr, ContentAlignment enumAlign, bool bWrap, Rectangle rc)
		{
			if (rc.Width <= 0 || rc.Height <= 0 || clr.IsEmpty)
				return;
			using (StringFormat objFormat = new StringFormat())
			{
				objFormat.Trimming = StringTrimming.EllipsisCharacter;
				if (!bWrap)
					objFormat.FormatFlags |= StringFormatFlags.NoWrap;
				ZalvevikControlPaint.DrawForeGround(g, strText, fnt, clr, enumAlign, objFormat, rc);
			}
		}

		private static Color Pick(bool bOver, Color clrOver, Color clrNormal)
		{
			return bOver && !clrOver.IsEmpty ? clrOver : clrNormal;
		}

		private static Image ImageAt(ImageList objImages, int nIndex)
		{
			return objImages != null && nIndex >= 0 && nIndex < objImages.Images.Count ? objImages.Images[nIndex] : null;
		}

		/// <summary>
		/// The same horizontal alignment in the top row: text under an image starts at its top.
		/// </summary>
		private static ContentAlignment TopRow(ContentAlignment enumAlign)
		{
			int nAlign = (int)enumAlign;
			return (ContentAlignment)((nAlign | nAlign >> 4 | nAlign >> 8) & 0x7);
		}

		private static Rectangle AlignBox(Size sz, Rectangle rc, ContentAlignment enumAlign)
		{
			int x = rc.X + 4, y = rc.Y + (rc.Height - sz.Height) / 2;
			if (((int)enumAlign & 0x444) != 0)
				x = rc.Right - sz.Width - 4;
			else if (((int)enumAlign & 0x222) != 0)
				x = rc.X + (rc.Width - sz.Width) / 2;
			return new Rectangle(new Point(x, y), sz);
		}
		#endregion

		#region Methods - Styles
		/// <summary>
		/// The preset looks; each sets the layout, the list height and every colour, font, border
		/// and fill.
		/// </summary>
		private void ApplyStyle(enumControlStyle enumStyle)
		{
			Font fntRegular = Font, fntBold = new Font(Font, FontStyle.Bold), fntUnderline = new Font(Font, FontStyle.Underline);
			m_fntListFont = m_fntListFontOver = fntBold;
			m_fntItemFont = fntRegular;
			m_fntItemFontOver = fntUnderline;
			m_clrListBackColorOver = m_clrListBackColorOverTo = m_clrListBackColorSelect = m_clrListBackColorSelectTo = Color.Empty;
			m_clrListForeColorSelect = m_clrItemBackColorTo = m_clrItemBackColorOver = m_clrItemBackColorSelect = Color.Empty;
			m_clrItemBorderColor = m_clrItemBorderColorSelect = m_clrItemForeColorSelect = m_clrBackColorTo = Color.Empty;
			m_clrListOutlineColor = m_clrListBorderColor = m_clrSplitterBackColor = m_clrSplitterBackColorTo = Color.Empty;
			m_imgListHeader = m_imgListFooter = m_imgArrowUp = m_imgArrowDown = null;
			m_enumListBorderType = m_enumBorderType = enumBorderType.None;
			m_enumHighlightType = enumHighlightType.Colors;
			m_enumArrowAlign = ContentAlignment.MiddleRight;
			m_enumItemTextAlign = ContentAlignment.MiddleLeft;
			m_enumBackFillType = enumFillType.Vertical;
			m_enumListFillType = enumFillType.Horizontal;
			m_nListLeftNotch = m_nListRightNotch = 3;
			m_nListMargin = 12;
			m_bListOutline = true;
			m_nListTextIndent = 0;
			m_enumControlType = enumControlType.Explorer;
			m_nListHeight = 25;
			switch (enumStyle)
			{
				case enumControlStyle.Blue:
					SetColors(Color.FromArgb(123, 162, 231), Color.FromArgb(99, 117, 214), Color.White, Color.FromArgb(198, 211, 247),
						Color.FromArgb(33, 93, 198), Color.FromArgb(66, 142, 255), Color.FromArgb(214, 223, 247));
					break;
				case enumControlStyle.Olive:
					SetColors(Color.FromArgb(204, 217, 173), Color.FromArgb(165, 189, 132), Color.FromArgb(255, 252, 236), Color.FromArgb(224, 231, 184),
						Color.FromArgb(86, 102, 45), Color.FromArgb(114, 146, 29), Color.FromArgb(246, 246, 236));
					break;
				case enumControlStyle.Toolbox:
					SetColors(SystemColors.Control, Color.Empty, SystemColors.Control, Color.Empty, SystemColors.ControlText, Color.Empty, SystemColors.Control);
					m_fntListFont = m_fntListFontOver = m_fntItemFontOver = fntRegular;
					m_enumListBorderType = enumBorderType.RaisedThin;
					m_enumListFillType = enumFillType.Solid;
					m_clrItemBackColorOver = SystemColors.ControlLightLight;
					m_clrItemBorderColor = SystemColors.ControlDark;
					m_enumArrowAlign = ContentAlignment.MiddleLeft;
					m_nListHeight = 22;
					m_nListLeftNotch = m_nListRightNotch = m_nListMargin = 0;
					m_bListOutline = false;
					break;
				case enumControlStyle.Navigation:
					SetColors(Color.White, Color.Empty, Color.FromArgb(227, 239, 255), Color.FromArgb(173, 209, 255), Color.Black, Color.Empty, Color.White);
					m_enumControlType = enumControlType.Outlook;
					m_nListHeight = 28;
					m_enumListFillType = enumFillType.VerticalCenterGradient;
					m_clrListBackColorOver = Color.FromArgb(255, 254, 228);
					m_clrListBackColorOverTo = Color.FromArgb(255, 215, 103);
					m_clrListBackColorSelect = Color.FromArgb(255, 217, 170);
					m_clrListBackColorSelectTo = Color.FromArgb(255, 171, 63);
					m_clrItemBorderColor = Color.FromArgb(49, 106, 197);
					m_clrItemForeColor = SystemColors.ControlText;
					m_enumBorderType = m_enumListBorderType = enumBorderType.Solid;
					m_clrBorderColor = m_clrListBorderColor = Color.FromArgb(101, 147, 207);
					m_clrSplitterBackColor = Color.White;
					m_clrSplitterBackColorTo = Color.FromArgb(173, 209, 255);
					m_enumSplitterFillType = enumFillType.HorizontalGradient;
					m_bListOutline = false;
					break;
				case enumControlStyle.Sidebar:
					SetColors(SystemColors.AppWorkspace, Color.Empty, SystemColors.Control, Color.Empty, SystemColors.ControlText, Color.Empty, SystemColors.AppWorkspace);
					m_enumControlType = enumControlType.Outlook;
					m_nListHeight = 24;
					m_fntListFont = m_fntListFontOver = m_fntItemFontOver = fntRegular;
					m_clrItemForeColor = Color.White;
					m_enumBorderType = enumBorderType.Lowered;
					m_enumListBorderType = enumBorderType.RaisedThin;
					m_enumListFillType = enumFillType.Solid;
					m_bListOutline = false;
					break;
			}
		}

		private void SetColors(Color clrBack, Color clrBackTo, Color clrList, Color clrListTo, Color clrText, Color clrTextOver, Color clrItem)
		{
			BackColor = clrBack;
			m_clrBackColorTo = clrBackTo;
			m_clrListBackColor = clrList;
			m_clrListBackColorTo = clrListTo;
			m_clrListForeColor = m_clrItemForeColor = m_clrArrowColor = clrText;
			m_clrListForeColorOver = m_clrItemForeColorOver = clrTextOver;
			m_clrItemBackColor = clrItem;
			m_clrNavButtonBackColor = clrList;
			m_clrNavButtonBackColorTo = clrListTo;
		}
		#endregion
	}
}
