/*
 * Prints a list or tree control onto a page. PrintList and PrintListWithHeaderLine draw the title
 * and the column header strip, then hand the rest of the rectangle to PrintItems. PrintColumnBack
 * fills column backgrounds and stores in m_nPrintColWidth how wide the printed columns are.
 * PrintItemBack reads that stored width to limit each row's background. PrintCells lays out one
 * row across the columns that fit and sends each cell to the check box, image or text printer,
 * then adds grid lines or a row border. Header rows are drawn as a single text run by
 * PrintItemHeaderText.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using System.Windows.Forms.Design;
using Zalvevik.Drawing;

namespace Zalvevik.WinControl
{
    public partial class ZalvevikListControl : zalvevikControl
    {
        //----------------------------------------------------------
        protected void PrintList(Graphics graphics, Rectangle rect, zalvevikNodeItem objTopItem, int nMaxItems, int nColumn, int nxScroll)
        {
            // Stacks the title and the column header at the top of rect and prints items in
            // whatever height is left. PrintItems receives the first item to print, the item
            // limit, the first column and the horizontal scroll value.
            int nHeightShift = 0;
            Rectangle rc = rect;
            Rectangle rectHeader = rect;

            // A schedule host gets its control background painted and uses the screen title
            // painter. Every other host uses the print title and paints no background here.
            if (HostControl == enumHostControl.Schedule)
            {
                rectHeader = rc;

                // The shift is how far the item area starts below the top. For example, a title of
                // 20 and a header of 18 give a shift of 38.
                if (DisplayTitle && DisplayHeader)
                    nHeightShift = TitleHeight + HeaderHeight;
                else if (DisplayTitle && !DisplayHeader)
                    nHeightShift = TitleHeight;
                else
                    nHeightShift = HeaderHeight;

                // The background is painted first so that the title and header drawn next cover it
                // rather than the other way round.
                PaintCtrlBack(graphics, rc, BackColor, Color.Empty, enumFillType.Solid);

                if (DisplayTitle)
                {
                    PaintTitle(graphics, rc);
                    rc.Y += TitleHeight;
                    rc.Height -= TitleHeight;
                }
                if (DisplayHeader && Columns.Count > 0)
                {
                    // In the schedule case the header is given nxScroll as its first column index,
                    // while the other branch passes nColumn.
                    PrintHeader(graphics, rc, nxScroll);
                    rc.Y += HeaderHeight;
                    rc.Height -= HeaderHeight;
                }
                // The item rectangle is rebuilt from the saved rectangle and the precomputed
                // shift. The running edits made while drawing are discarded.
                rc = rectHeader;
                rc.Y += nHeightShift;
                rc.Height -= nHeightShift;
            }
            else
            {
                // Each strip that is drawn here moves rc down by its own height, so the items
                // start right under the last strip actually drawn.
                if (DisplayTitle)
                {
                    PrintTitle(graphics, rc);
                    rc.Y += TitleHeight;
                    rc.Height -= TitleHeight;
                }
                if (DisplayHeader && Columns.Count > 0)
                {
                    PrintHeader(graphics, rc, nColumn);
                    rc.Y += HeaderHeight;
                    rc.Height -= HeaderHeight;
                }
            }
           
            // rc now covers only the area below the title and header, and the items are printed in
            // it.
            PrintItems(graphics, rc, objTopItem, nMaxItems, nColumn, nxScroll);
        }

        //---------------------------------------------------------------------
        protected void PrintListWithHeaderLine(Graphics graphics, Rectangle rect, zalvevikNodeItem objTopItem, int nMaxItems, int nColumn, int nxScroll, int nHeaderHeight)
        {
            // Works like PrintList, but leaves an extra blank band of nHeaderHeight pixels between
            // the header strip and the first item.
            int nHeightShift = 0;
            Rectangle rc = rect;
            Rectangle rectHeader = rect;

            // A negative gap is treated as zero, so the item area can never be pushed upward over
            // the header.
            nHeaderHeight = Math.Max(0, nHeaderHeight);

            if (HostControl == enumHostControl.Schedule)
            {
                rectHeader = rc;

                if (DisplayTitle && DisplayHeader)
                    nHeightShift = TitleHeight + HeaderHeight;
                else if (DisplayTitle && !DisplayHeader)
                    nHeightShift = TitleHeight;
                else
                    nHeightShift = HeaderHeight;

                PaintCtrlBack(graphics, rc, BackColor, Color.Empty, enumFillType.Solid);

                if (DisplayTitle)
                {
                    PaintTitle(graphics, rc);
                    rc.Y += TitleHeight;
                    rc.Height -= TitleHeight;
                }
                if (DisplayHeader && Columns.Count > 0)
                {
                    PrintHeader(graphics, rc, nxScroll);
                    rc.Y += HeaderHeight;
                    rc.Height -= HeaderHeight;
                }
                rc = rectHeader;

                // With a title of 20, a header of 18 and a gap of 5, the items start 43 pixels
                // below the top and the area is 43 pixels shorter.
                rc.Y += nHeightShift + nHeaderHeight;
                rc.Height -= nHeightShift + nHeaderHeight;
            }
            else
            {
                if (DisplayTitle)
                {
                    PrintTitle(graphics, rc);
                    rc.Y += TitleHeight;
                    rc.Height -= TitleHeight;
                }
                if (DisplayHeader && Columns.Count > 0)
                {
                    PrintHeader(graphics, rc, nColumn);
                    rc.Y += HeaderHeight;
                    rc.Height -= HeaderHeight;
                }

                // The gap is added after whichever strips were drawn. With neither title nor
                // header shown, the items start nHeaderHeight below rect's top.
                rc.Y += nHeaderHeight;
                rc.Height -= nHeaderHeight;
            }

            PrintItems(graphics, rc, objTopItem, nMaxItems, nColumn, nxScroll);
        }

		//----------------------------------------------------------
        private void PrintCellBack(Graphics GP, zalvevikNodeItem objItem, zalvevikCellFormat objCellFormat, Rectangle rcCell)
        {
            // Nothing is drawn when the cell has no format of its own or its back color is empty.
            // The row or column background then stays visible.
            if (objCellFormat == null || objCellFormat.BackColor == Color.Empty)
                return;

			ZalvevikControlPaint.DrawBackground(GP, rcCell, objCellFormat.BackColor, objCellFormat.BackColorTo, objCellFormat.FillType);
        }

		//----------------------------------------------------------
        private void PrintCellText(Graphics GP, zalvevikNodeItem objItem, zalvevikCellFormat objCellFormat, Rectangle rcCell, int nColumn)
        {
			// Prints one non-check-box cell. It indents column 0 by tree level and draws the
			// expand marker, picks the image, alignment, color and font from cell, column and item
			// settings in that order, then draws clipped text.
			int nLevel = 0;
			int nIndex = -1;
			Rectangle rcText = rcCell;
            Rectangle rcImage = rcCell;
            Font fntCell = null;
            Color clrText = Color.Empty;
            StringFormat format = new StringFormat(StringFormat.GenericDefault);
			ContentAlignment aText = ContentAlignment.MiddleLeft;
			ContentAlignment aImage = ContentAlignment.MiddleLeft;
			string sCellText = objItem.GetCellText(nColumn);
			zalvevikColumnFormat objCellColumnFormat = Columns[nColumn].Format;

            enumAlignment[] aCellTextAligment;
            short i;
            // The graphics state is saved because the clip is changed several times below.
            // Restoring it at the end keeps those clips from leaking into the next cell.
            GraphicsState gsaved = GP.Save();
			Point ptCellAlignOffset = Point.Empty;

			format.HotkeyPrefix = HotkeyPrefix.None;

            // Clipping to the cell stops long text or images from spilling into the neighbouring
            // column.
            GP.SetClip(rcCell);

			// Image alignment comes from the cell format, then the column format, then the item's
			// own alignment, which is used only in column 0. If none applies it is centered. Only
			// a cell format supplies the extra alignment offset.
			if (objCellFormat != null && objCellFormat.ImageAlign != enumAlignment.None)
			{
				ptCellAlignOffset = objCellFormat.AlignmentOffset;
				aImage = ConvertAlignment(objCellFormat.ImageAlign, ContentAlignment.MiddleCenter);
			}
			else if (objCellColumnFormat.ImageAlign != enumAlignment.None)
			{
				aImage = ConvertAlignment(objCellColumnFormat.ImageAlign, ContentAlignment.MiddleCenter);
			}
			else if (nColumn == 0)
			{
				aImage = objItem.ImageAlign;
			}
            else
      		{
             aImage = ContentAlignment.MiddleCenter;
      		}
			
			// Only column 0 carries the tree structure, so indentation and the expand marker are
			// handled only there.
			if (nColumn == 0)
			{
				nLevel = GetLevel(objItem, 0);

				if (ListType == enumListType.Items)
				{
					// Top-level items in an Items list get no indentation. A marker is drawn only
					// when they have children, and the text starts m_nBuff past the marker.
					if (nLevel == 0)
					{
						if (objItem.Nodes.Count > 0)
						{
							PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcCell);

							rcText = rcCell;
							rcText.Offset(m_nBuff, 0);
							rcText.Width -= m_nBuff;
							GP.SetClip(rcText);
						}
					}
					else
					{
						if (objItem.Nodes.Count > 0)
						{
                            // Each level indents by 14 pixels, so a level-2 parent starts 28
                            // pixels in before its marker is painted. PaintPlusMinus updates
                            // rcCell through ref.
                            rcCell.Offset(nLevel * 14, 0);
                            rcCell.Width -= nLevel * 14;
                            PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcCell);

							rcText = rcCell;
							rcText.Offset(m_nBuff, 0);
							rcText.Width -= m_nBuff;
						}
						else
						{
							// A leaf is indented one level less and then offset as its parent's
							// marker would be. This lines up its text with its parent's marker
							// column.
							rcCell.Offset((nLevel - 1) * 14, 0);
							rcCell.Width -= (nLevel - 1) * 14;
							OffsetPlusMinus(objItem.Parent, ContentAlignment.MiddleCenter, ref rcCell);

							rcText = rcCell;
							rcText.Offset(m_nBuff, 0);
							rcText.Width -= m_nBuff;
						}
						GP.SetClip(rcText);
					}

				}
				else
				{
                    // For other list types every item, leaf or not, is indented by its full level.
                    // OffsetPlusMinus reserves the marker's space for leaves so that text columns
                    // line up.
                    rcCell.Offset(nLevel * 14, 0);
                    rcCell.Width -= nLevel * 14;
					if (objItem.Nodes.Count > 0)
					{
                        PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcCell);
					}
					else
                        OffsetPlusMinus(objItem, ContentAlignment.MiddleCenter, ref rcCell);

					rcText = rcCell;
					rcText.Offset(m_nBuff, 0);
					rcText.Width -= m_nBuff;
					GP.SetClip(rcText);
                        
				}
			}
			// The cell format's alignment offset moves only the text and image area, not the
			// indentation.
			rcText.Offset(ptCellAlignOffset);

            // Text alignment is taken from the first entry that is not None: the cell format, then
            // the column format. The third entry is always None, so when both are None the
            // MiddleLeft set just below is kept.
            aCellTextAligment = new enumAlignment[]{objCellFormat != null? objCellFormat.TextAlign : enumAlignment.None, objCellColumnFormat.TextAlign, enumAlignment.None };

            aText = ContentAlignment.MiddleLeft;
            for (i = 0; i < 3; i++)
            {
                if (aCellTextAligment[i] != enumAlignment.None)
                {
                    aText = ConvertAlignment(aCellTextAligment[i], ContentAlignment.MiddleLeft);
                    break;
                }
            }

			// An image index is used only when it falls within the ImageList. The cell format's
			// index comes first. The item's index is considered only in column 0, and -1 means no
			// image.
			if (ImageList != null)
			{
         	    if (objCellFormat != null && (objCellFormat.ImageIndex >= 0 &&  objCellFormat.ImageIndex < ImageList.Images.Count))
         		    nIndex = objCellFormat.ImageIndex;
				else if (nColumn == 0 && (objItem.ImageIndex >= 0 && objItem.ImageIndex < ImageList.Images.Count))
					nIndex = objItem.ImageIndex;
				else
					nIndex = -1;
			}
			else
				nIndex = -1;
			
            if (nIndex >= 0)
			{
                rcImage = rcText;
                // Each read of ImageList.Images makes a new bitmap, so the image is read once and
                // disposed after the layout below.
                Image imgCell = ImageList.Images[nIndex];
                                
				PaintImageInRect(GP, rcImage, imgCell, aImage, objItem.ImageOffset);

                // A left-aligned image pushes the text right. With a 16-pixel image and an
                // ImageOffset.X of 2, the text moves 19 pixels and narrows by 19. A right-aligned
                // image only narrows the text, by the image width plus one less ImageOffset.X.
                switch (aImage)
                {
                    case ContentAlignment.TopLeft:
                    case ContentAlignment.MiddleLeft:
                    case ContentAlignment.BottomLeft:
                        Point p;
                        p = objItem.ImageOffset;
						rcText.Offset(p.X + imgCell.Width + 1, 0);
                        rcText.Width = rcText.Width - (objItem.ImageOffset.X + (imgCell.Width ) + 1);
						break;
                    case ContentAlignment.TopRight:		
                    case ContentAlignment.MiddleRight:	
                    case ContentAlignment.BottomRight:
						rcText.Width -= imgCell.Width + 1;
                        rcText.Width = rcText.Width + objItem.ImageOffset.X;
						break;
                }
                imgCell.Dispose();
			}


			// Columns typed as DateTime have their stored text reformatted before drawing.
			if (Columns[nColumn].DataType == enumDataType.DateTime)
                sCellText = FormatDate(sCellText);

            // When PrintPageControl is off, every cell uses the single print fore color. Otherwise
            // the color comes from the cell, then the column, then the item, then the control.
            if (!PrintPageControl)
				clrText = PrintItemForeColor;
            else if (objCellFormat != null && objCellFormat.ForeColor != Color.Empty)
                clrText = objCellFormat.ForeColor;
            else if (objCellColumnFormat.ForeColor != Color.Empty)
				clrText = objCellColumnFormat.ForeColor;
            else if (objItem.ForeColor != Color.Empty)
				clrText = objItem.ForeColor;
			else
				clrText = ForeColor;

            // The font is chosen in the same order as the color, ending with the parent's font
            // when the control has none.
            if (objCellFormat != null && objCellFormat.Font != null)
                fntCell = objCellFormat.Font;
            else if (objCellColumnFormat.Font != null)
                fntCell = objCellColumnFormat.Font;
            else if (objItem.Font != null)
                fntCell = objItem.Font;
			else if (Font != null)
				fntCell = Font;
			else
				fntCell = Parent.Font;

            // Wrapping follows the column's WordWrap setting. Whether wrapped or not, text that
            // still does not fit ends in an ellipsis.
            if (objCellColumnFormat.WordWrap)
                format.FormatFlags &= ~StringFormatFlags.NoWrap;
            else
                format.FormatFlags |= StringFormatFlags.NoWrap;

            
            format.Trimming = StringTrimming.EllipsisCharacter;
            
            ZalvevikControlPaint.DrawText(GP, sCellText, fntCell, clrText, rcText, aText, format);
            format.Dispose();
			
            // Restoring the saved state undoes every SetClip made above.
            GP.Restore(gsaved);
        }

		//----------------------------------------------------------
		private void PrintCells(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nColumn)
		{
			// Prints one row: either a normal row split into cells, or a header row drawn as one
			// text span. It adds an optional body strip below the row, then either a border or a
			// horizontal grid line. nLineOffset tracks the total width printed so far.
			int nPreColWidth = 0;
			int nCellWidth = 0;
			int nLineOffset = 0;
			int nColIndex;
			int nGridWidth = -1;
            bool bLimitReached = false;
            int nItemHeight = 0;
            Rectangle rcCell = Rectangle.Empty;
            Rectangle rcOriginal = rcLine;
			Color clrGrid = Color.Empty;

            // The pre-column appears only when printing starts at column 0, and its width is
            // counted before the first data column.
            if (nColumn == 0 && PreColumnType != enumPreColumnType.None)
            {
				nPreColWidth = PreColumnWidth;
				nLineOffset += nPreColWidth;
            }
            // When the item shows a body, the cell area is shortened by HeightOffset so the body
            // strip fits underneath. This happens only when the row height differs from
            // MIN_LINEHEIGHT.
            if (objItem.BodyVisible && objItem.HeightOffset > 0)
            {
                nItemHeight = LineItemHeight(GP, objItem);
                if (nItemHeight != MIN_LINEHEIGHT)
                    rcLine.Height -= objItem.HeightOffset;
            }

            if (objItem.Header == false)
            {
                rcCell = rcLine;
                rcCell.Width = 0;
                // Visible columns are placed left to right from nColumn. Hidden columns take no
                // space, and the loop stops at the first column that does not fit.
                for (nColIndex = nColumn; nColIndex < Columns.Count && !bLimitReached; nColIndex++)
                {
                    if (Columns[nColIndex].Visible)
                    {
                        nCellWidth = Columns[nColIndex].Width;
                        rcCell.X = rcLine.X + nLineOffset;
                        rcCell.Width = nCellWidth;
                        nLineOffset += nCellWidth;
                        // A column is printed only if it fits completely. With widths 100, 80 and
                        // 120 in a 250-pixel row, the first two print and the third stops the
                        // loop.
                        if (nLineOffset <= rcLine.Width)
                        {
							zalvevikCellFormat objCellFormat = objItem.GetCellFormat(nColIndex);

                            // Boolean columns print as check boxes. Image columns without a cell
                            // image print the column's image. Everything else, including image
                            // columns whose cell defines an image, goes through the text printer.
                            if (Columns[nColIndex].DataType == enumDataType.Boolean)
                            {
								PrintCheckBox(GP, objItem, rcCell, nColIndex);
                            }
                            else if (Columns[nColIndex].DataType == enumDataType.Image && IsImageDefined(objCellFormat) == false)
                            {
								PaintCellImage(GP, objItem, Columns[nColIndex], nColIndex, rcCell);
                            }
                            else
                            {
                                PrintCellText(GP, objItem, objCellFormat, rcCell, nColIndex);
                            }
                            if (rcCell.Width > 0)
							{
								// Per-cell vertical grid lines are drawn only for rows without a
								// body and without an item border. Rows with a body get one line
								// at the end.
								if (VertGridLines && 
									!objItem.BodyVisible && 
									ItemBorder == enumBorderType.None)
								{
									using (Pen penGrid = new Pen(VertGridColor))
									{
										GP.DrawLine(penGrid, rcCell.Right - 1, rcCell.Top - 1, rcCell.Right - 1, rcCell.Bottom - 1);
									}
								}
							}
                        }
                        else
                        {
                            // The width of the column that did not fit is taken back, so
                            // nLineOffset is the printed width, 180 in the example above.
                            bLimitReached = true;
                            nLineOffset -= nCellWidth;
                        }
                    }
                }
            }
            else
            {
                bLimitReached = false;
                // Header rows print no cells, but the same fitting rule is run so that the header
                // text spans exactly the columns a normal row would print.
                for (nColIndex = nColumn; nColIndex < Columns.Count && !bLimitReached; nColIndex++)
                {
                    if (Columns[nColIndex].Visible)
                    {
                        nCellWidth = Columns[nColIndex].Width;
                        nLineOffset += nCellWidth;
                        if (nLineOffset > rcLine.Width)
                        {
                            bLimitReached = true;
                            nLineOffset -= nCellWidth;
                        }
                    }
                }

                // The header text runs across the fitted width, minus the pre-column, which it
                // does not cover.
                rcLine.Width = Math.Min(rcLine.Width, nLineOffset);
                rcLine.Offset(nPreColWidth, 0);
                rcLine.Width -= nPreColWidth;
                PrintItemHeaderText(GP, objItem, rcLine, nColumn);
                if (VertGridLines && 
					ItemBorder == enumBorderType.None)
				{
					using (Pen penGrid = new Pen(VertGridColor))
					{
						GP.DrawLine(penGrid, rcLine.Right - 1, rcLine.Top - 1, rcLine.Right - 1, rcLine.Bottom - 1);
					}
				}
            }

            // The body strip sits directly below the shortened row, is HeightOffset tall and is
            // limited to the printed width. Its text is printed by PrintItemBodyText.
            if (objItem.BodyVisible && objItem.HeightOffset > 0)
            {
                nItemHeight = LineItemHeight(GP, objItem);
                if (nItemHeight != MIN_LINEHEIGHT)
                {
                    rcLine.Offset(0, rcLine.Height);
                    rcLine.Height = objItem.HeightOffset;
                    rcLine.Width = Math.Min(rcLine.Width, nLineOffset);
                    PrintItemBodyText(GP, objItem, rcLine, 0, nColumn);
                    if (VertGridLines && 
						ItemBorder == enumBorderType.None)
					{
						// The vertical line is drawn at the right edge of the full original row,
						// so it spans both the row and its body.
						rcLine = rcOriginal;
						rcLine.Width = Math.Min(rcLine.Width, nLineOffset);
						using (Pen penGrid = new Pen(VertGridColor))
						{
							GP.DrawLine(penGrid, rcLine.Right - 1, rcLine.Top - 1, rcLine.Right - 1, rcLine.Bottom - 1);
						}
					}
                }
            }

            // An item border takes the place of the horizontal grid line; a row never gets both.
            // The border starts after the pre-column.
            if (ItemBorder != enumBorderType.None)
            {
                rcLine = rcOriginal;
                rcLine.Width = Math.Min(rcLine.Width, nLineOffset);
                rcLine.Offset(nPreColWidth, 0);
                rcLine.Width -= nPreColWidth;
                PrintItemBorder(GP, objItem, rcLine);
            }
            else if (HorzGridLines)
            {
                rcLine.Width = Math.Min(rcLine.Width, nLineOffset);
                // Grid color and width come from the item when it sets them and from the control
                // otherwise. The pen is at least one pixel wide.
                if (objItem.HorzGridColor != Color.Empty)
                    clrGrid = objItem.HorzGridColor;
                else
                    clrGrid = HorzGridColor;    
                if (objItem.HorzGridWidth > 0)
                    nGridWidth = objItem.HorzGridWidth;
                else
                    nGridWidth = HorzGridWidth;
                using (Pen penGrid = new Pen(clrGrid, Math.Max(1, nGridWidth)))
                {
                    GP.DrawLine(penGrid, rcLine.Left, rcLine.Bottom - 1, rcLine.Right - 1, rcLine.Bottom - 1);
                }
            }
		}

		//----------------------------------------------------------
        private void PrintColumnBack(Graphics GP, Rectangle rcList, zalvevikNodeItem objItem, int nMaxItems, int nColumn)
        {
			// Fills each printed column's background, but only over rows that are not headers and
			// not over empty space below the last item. It also records in m_nPrintColWidth the
			// width of the columns that fit, which PrintItemBack reads.
			int nColumnWidth = 0;
			int nSubColWidth = 0;
			int nPreColWidth = 0;
            int nn = 0;
			int nItemHeight = 0;
			int nLimit = 0;
            bool bLimitReached = false;
            Rectangle rcCol = rcList;
            Rectangle rc = rcList;
            // The fill region starts as the whole list, and the parts that must keep their own
            // background are cut out of it below.
            Region objRegion = new Region(rcList);
            
			if (nColumn == 0 && PreColumnType != enumPreColumnType.None)
			{
				nPreColWidth = PreColumnWidth;
				nColumnWidth += nPreColWidth;
			}
			// Walks the same visible items the rows will print, at most nMaxItems, measuring each.
			// Header rows are excluded so that their background is not covered by a column color.
			while (objItem != null && nLimit < nMaxItems)
			{
            
				nItemHeight = LineItemHeight(GP, objItem);
				rc.Height = nItemHeight;
				nn += nItemHeight;
				if (objItem.Header)
					objRegion.Exclude(rc);
				rc.Offset(0, nItemHeight);
				objItem = objItem.NextVisibleNode();
				nLimit++;
			}
			// Space below the last item is excluded too, so a short list leaves the rest of the
			// page unfilled. Here nn still holds the summed item heights.
			if (nn < rcList.Height)
			{
				rc.Height = rcList.Height - nn;
				objRegion.Exclude(rc);
			}

            rcCol.X = 0;
            rcCol.Width = 0;
            // nn is reused from here on as the column index. Columns fit by the same rule as in
            // PrintCells, starting after the pre-column width.
            for (nn = nColumn; nn < Columns.Count && !bLimitReached;nn++)
            {
            
                if (Columns[nn].Visible)
                {
                    nSubColWidth = Columns[nn].Width;
                    rcCol.X = rcList.X + nColumnWidth;
                    rcCol.Width = nSubColWidth;
                    nColumnWidth += nSubColWidth;
                    if (nColumnWidth <= rcList.Width)
                    {
						zalvevikColumnFormat objColFormat = Columns[nn].Format;
						// Each column's fill is the column strip intersected with the item region,
						// so only the item rows inside that column get its color.
						using (Region objRegionItems = new Region(rcCol))
						{
							objRegionItems.Intersect(objRegion);
							ZalvevikControlPaint.FillRegion(GP, objColFormat.BackColor, objColFormat.BackColorTo, objColFormat.FillType, rcCol, objRegionItems);
						}
                    }
                    else
                    {
						// The stored width stops at the last column that fits. For example, with a
						// 30-pixel pre-column and columns of 100 and 80 in 250, the value is 210.
						m_nPrintColWidth = nColumnWidth - nSubColWidth;
                        bLimitReached = true;
                    }
                }
            }
            if (bLimitReached == false)
			{
				m_nPrintColWidth = nColumnWidth;
			}
            objRegion.Dispose();
        }

		//----------------------------------------------------------
        private void PrintHeader(Graphics graphics, Rectangle rect, int nColumn)
        {
            // Draws the header strip HeaderHeight tall: an optional pre-column cell, then one cell
            // per visible column that fits, each with background, text and border.
            int nColumnWidth = 0;
            bool bLimitReached = false;

            Rectangle rc = rect;
            rc.Height = HeaderHeight;

            // When both the header and the element above it (the title, or the control itself when
            // there is no title) have drawn borders, the header moves up a pixel. The two borders
            // then share one line instead of doubling.
            if (DisplayTitle)
            {
                if (TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge)
                {
                    if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                    {
                        rc.Y -= 1;
                        rc.Height += 1;
                    }
                }
            }
            else
            {
                if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
                {
                    if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                    {
                        rc.Y -= 1;
                        rc.Height += 1;
                    }
                }
            }

            // The pre-column cell is drawn only when printing starts at column 0. Its width also
            // shifts every later header cell to the right.
            if (nColumn == 0 && PreColumnType != enumPreColumnType.None)
            {
                rc.X = rect.X;
                rc.Width = PreColumnWidth;
                nColumnWidth = PreColumnWidth;

                if (DisplayTitle)
                {
                    if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                    {
                        if (TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge)
                        {
                            rc.X -= 1;
                            rc.Width += 1;
                        }
                    }
                }
                else
                {
                    if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                    {
                        if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
                        {
                            rc.X -= 1;
                            rc.Width += 1;
                        }
                    }
                }

                // With PrintPageControl on, the header uses its page colors and fill type. With it
                // off, it uses the plain print header color with a solid fill.
                PaintCtrlBack(graphics, rc, PrintPageControl ? HeaderBackColor : PrintHeaderBackColor, PrintPageControl ? HeaderBackColorMiddle : Color.Empty, PrintPageControl ? HeaderBackColorTo : Color.Empty, PrintPageControl ? HeaderFillType : enumFillType.Solid);
                PaintCtrlBorder(graphics, rc, HeaderBorder, m_clrBorderColor);
            }

            int nn;
            for (nn = nColumn; nn < Columns.Count && !bLimitReached; nn++)
            {

                if (Columns[nn].Visible)
                {
                    rc.X = rect.X + nColumnWidth;
                    rc.Width = Columns[nn].Width;
                    nColumnWidth += Columns[nn].Width;
                    if (nColumnWidth <= rect.Width)
                    {
                        // Each bordered header cell reaches one pixel left so that its left border
                        // overlaps the previous cell's right border. The first cell does so only
                        // if the pre-column or the control border is there to overlap.
                        if (nColumn == 0)
                        {
                            if (PreColumnType != enumPreColumnType.None)
                            {
                                if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                                {
                                    rc.X -= 1;
                                    rc.Width += 1;
                                }
                            }
                            else
                            {
                                if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                                {
                                    if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
                                    {
                                        rc.X -= 1;
                                        rc.Width += 1;
                                    }
                                }
                            }
                        }
                        else
                        {
                            if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                            {
                                rc.X -= 1;
                                rc.Width += 1;
                            }
                        }

                        PaintCtrlBack(graphics, rc, PrintPageControl ? HeaderBackColor : PrintHeaderBackColor, PrintPageControl ? HeaderBackColorMiddle : Color.Empty, PrintPageControl ? HeaderBackColorTo : Color.Empty, PrintPageControl ? HeaderFillType : enumFillType.Solid);
                        PrintHeaderText(graphics, rc, nn);
                        PaintCtrlBorder(graphics, rc, HeaderBorder, m_clrBorderColor);
                    }
                    else
                        bLimitReached = true;
                }
            }
        }

		//----------------------------------------------------------
        private void PrintItemBack(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
        {
            // Paints one row's background, limited to the width of the printed columns. nLine is
            // the row's position on the page and drives the alternating colors.
            Color clrItem = Color.Empty;
            Color clrItemTo = Color.Empty;
            enumFillType enumFillType = enumFillType.Default;
			// This uses the width PrintColumnBack stored, so the row background never runs past
			// the last printed column.
			rcLine.Width = Math.Min(rcLine.Width, m_nPrintColWidth);
			if (PrintPageControl == false)
			{
				clrItem = PrintItemBackColor;
				clrItemTo = Color.Empty;
				enumFillType = enumFillType.Solid;
			}
            else if (AlternateColor)
            {
                clrItem = (nLine / AlternateItems) % 2 == 0 ? AltColorEven : AltColorOdd;
				clrItemTo = Color.Empty;
				enumFillType = enumFillType.Solid;
            }
			else if (objItem != null)
            {
                // Header rows use ItemHeaderColor when it is set. Other rows use the item's own
                // color, gradient end and fill type.
                if (objItem.Header && ItemHeaderColor != Color.Empty)
					clrItem = ItemHeaderColor;
				else
					clrItem = objItem.BackColor;

                clrItemTo = objItem.BackColorTo;
                enumFillType = objItem.FillType;
            }
			
            ZalvevikControlPaint.DrawBackground(GP, rcLine, clrItem, clrItemTo, enumFillType);
        }

		//----------------------------------------------------------
        private void PrintItemBorder(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine)
        {
            // Draws a row border. Its top and left edges are shifted one pixel so they overlap the
            // border already drawn above or to the left, rather than drawing a second line beside
            // it.
            if (DisplayHeader)
            {
                // The first row, m_topNodeItem, overlaps upward only if the header (or the title,
                // or the control when neither strip is shown) has a border of its own. Later rows
                // always overlap the row above when they have a border.
                if (m_topNodeItem == objItem)
                {
                    if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                    {
                        if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                        {
                            rcLine.Y -= 1;
                            rcLine.Height += 1;
                        }
                    }
                }
                else
                {
                    if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
                }
            }
            else if (DisplayTitle)
            {
                if (m_topNodeItem == objItem)
                {
                    if (TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge)
                    {
                        if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                        {
                            rcLine.Y -= 1;
                            rcLine.Height += 1;
                        }
                    }
                }
                else
                {
                    if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
                }
            }
            else
            {
                if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
                {
                    if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
                }
            }

            // The left edge overlaps the pre-column border when there is a pre-column, otherwise
            // the control border. In both cases the row must have a drawn border itself.
            if (PreColumnType != enumPreColumnType.None)
            {
                if (PreColumnBorder == enumBorderType.Regular || PreColumnBorder == enumBorderType.RoundedEdge)
                {
                    if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.X -= 1;
                        rcLine.Width += 1;
                    }
                }
            }
            else
            {
                if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
                {
                    if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.X -= 1;
                        rcLine.Width += 1;
                    }
                }
            }
            ZalvevikControlPaint.DrawBorder(GP, ItemBorder, m_clrBorderColor, rcLine);
        }

		//----------------------------------------------------------
        private void PrintItemHeaderText(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
        {
            // Prints a header row's text across its fitted width, with the same tree indentation,
            // marker and image handling as column 0 cells. It always takes its settings from
            // column 0's cell format.
            int nIndex = -1;
            int nLevel = 0;
            Rectangle rcItem = rcLine;
            Rectangle rcImage = rcLine;
            Font fntText = null;
            Color clrText = Color.Empty;
            StringFormat format = new StringFormat(StringFormat.GenericDefault);
            ContentAlignment enText = ContentAlignment.MiddleLeft;
            ContentAlignment enImage = ContentAlignment.MiddleLeft;
            GraphicsState gsaved = GP.Save();
			Point ptCellAlignOffset = Point.Empty;
			
			format.HotkeyPrefix = HotkeyPrefix.None;

			// A header row has no per-column cells, so column 0's format stands in for the whole
			// row.
			zalvevikCellFormat objFormat = objItem.GetCellFormat(0);

			nLevel = GetLevel(objItem, 0);

			// With a cell format, text alignment falls back to MiddleLeft and image alignment to
			// the item's alignment. Without one, those two defaults are used directly.
			if (objFormat != null)
			{
				ptCellAlignOffset = objFormat.AlignmentOffset;
			    enText = ConvertAlignment(objFormat.TextAlign, ContentAlignment.MiddleLeft);
				enImage = ConvertAlignment(objFormat.ImageAlign, objItem.ImageAlign);
			}
			else
			{
				enText = ContentAlignment.MiddleLeft;
				enImage = objItem.ImageAlign;
			}
			
			// The indentation rules match PrintCellText. Here, though, the marker is aligned by
			// the text alignment rather than always centered.
			if (ListType == enumListType.Items)
			{
				if (nLevel == 0)
				{
					if (objItem.Nodes.Count > 0)
					{
                        PaintPlusMinus(GP, objItem, enText, ref rcLine);

						rcItem = rcLine;
                        rcItem.Offset(m_nBuff, 0);
                        rcItem.Width -= m_nBuff;
                        GP.SetClip(rcItem);
                    }
				}
				else
				{
					if (objItem.Nodes.Count > 0)
					{
						rcLine.Offset(nLevel * 14, 0);
						rcLine.Width -= nLevel * 14;
                        PaintPlusMinus(GP, objItem, enText, ref rcLine);

						rcItem = rcLine;
						rcItem.Offset(m_nBuff, 0);
						rcItem.Width -= m_nBuff;
					}
					else
					{
						rcLine.Offset((nLevel - 1) * 14, 0);
						rcLine.Width -= (nLevel - 1) * 14;
						OffsetPlusMinus(objItem.Parent, enText, ref rcLine);

						rcItem = rcLine;
						rcItem.Offset(m_nBuff, 0);
						rcItem.Width -= m_nBuff;
					}
					GP.SetClip(rcItem);
				}
			}
			else
			{
				rcLine.Offset(nLevel * 14, 0);
				rcLine.Width -= nLevel * 14;
				if (objItem.Nodes.Count > 0)
				{
                    PaintPlusMinus(GP, objItem, enText, ref rcLine);
				}
				else
					OffsetPlusMinus(objItem, enText, ref rcLine);

				rcItem = rcLine;
				rcItem.Offset(m_nBuff, 0);
				rcItem.Width -= m_nBuff;
				GP.SetClip(rcItem);
			}
			rcItem.Offset(ptCellAlignOffset);

            // Unlike the cell printer, the item's own image index applies here whenever the format
            // gives none in range.
            if (ImageList != null)
			{
				if (objFormat != null && (objFormat.ImageIndex >= 0 &&  objFormat.ImageIndex < ImageList.Images.Count))
					nIndex = objFormat.ImageIndex;
				else if ((objItem.ImageIndex >= 0 && objItem.ImageIndex < ImageList.Images.Count))
					nIndex = objItem.ImageIndex;
				else
					nIndex = -1;
			}
			else
				nIndex = -1;


            if (nIndex >= 0)
            {
                rcImage = rcItem;
                // Read once, as in PrintCellText, and disposed after the layout.
                Image imgHeader = ImageList.Images[nIndex];
                PaintImageInRect(GP, rcImage, imgHeader, enImage, objItem.ImageOffset);

                // Shifts the text away from the image exactly as in PrintCellText: left images
                // push it right, right images narrow it.
                switch (enImage)
                {
                    case ContentAlignment.TopLeft:
                    case ContentAlignment.MiddleLeft:
                    case ContentAlignment.BottomLeft:
                        Point p;
                        p = objItem.ImageOffset;
						rcItem.Offset(p.X + imgHeader.Width + 1 , 0);
                        rcItem.Width = rcItem.Width - (objItem.ImageOffset.X + (imgHeader.Width) + 1);
                        break;
                    case ContentAlignment.TopRight:
                    case ContentAlignment.MiddleRight:
                    case ContentAlignment.BottomRight:
                        rcItem.Width -= imgHeader.Width + 1;
                        rcItem.Width = rcItem.Width + objItem.ImageOffset.X;
                        break;
                }
                imgHeader.Dispose();
            }

            // Header text always stays on one line and ends with an ellipsis if it is cut off,
            // whatever the columns' wrap settings.
            format.FormatFlags |= StringFormatFlags.NoWrap;
            format.Trimming = StringTrimming.EllipsisCharacter;

			// The color order leaves out the column level, since the text is not tied to one
			// column. It is print fore color, then format, then item, then control.
			if (!PrintPageControl)
				clrText = PrintItemForeColor;
            else if (objFormat != null && objFormat.ForeColor != Color.Empty)
                clrText = objFormat.ForeColor;
            else if (objItem.ForeColor != Color.Empty)
                clrText = objItem.ForeColor;
			else
				clrText = ForeColor;

            // The font falls back from format to item to the control's font, with no parent
            // fallback.
            if (objFormat != null && objFormat.Font != null)
                fntText = objFormat.Font;
            else if (objItem.Font != null)
				fntText = objItem.Font;
			else
				fntText = Font;

            ZalvevikControlPaint.DrawText(GP, objItem.Text, fntText, clrText, rcItem, enText, format);
            format.Dispose();

            // Restoring undoes the clips set for the indented text area.
            GP.Restore(gsaved);
		}

	}//end class
}//end namespace
