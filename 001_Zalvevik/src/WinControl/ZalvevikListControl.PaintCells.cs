/*
 * Paints the list body and column headers. PaintColumnBack fills each column's background under
 * ordinary rows. PaintCells walks the visible columns of one row and sends each cell, by the
 * column's data type, to PaintCheckBox, PaintCellImage or PaintCellText. PaintCellText indents
 * tree levels, draws the cell image and text, and picks formats in layers: cell format, then
 * column format, then item, then control. Header cells go through PaintHeaderText, which trims the
 * border, makes room for a sort arrow and lays out the column image and text; PaintHeaderClip
 * draws only the image. PaintCells and PaintColumnBack use the same column geometry, so their two
 * scroll modes must stay matched.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using ContentAlignment = System.Drawing.ContentAlignment;

using Zalvevik.Drawing;

namespace Zalvevik.WinControl {
	public partial class ZalvevikListControl : zalvevikControl 
	{	
		#region Item Painting
		/// <summary>
		/// Draws one cell's image and text inside rcCell. For column 0 it first indents for the
		/// tree level and draws the expand marker, and it narrows the text rectangle around the
		/// image. It saves the graphics state on entry and restores it on exit, so the clip regions
		/// it sets never reach the next cell.
		/// </summary>
		private void PaintCellText(Graphics GP, zalvevikNodeItem objItem, zalvevikCellFormat objCellFormat, Rectangle rcCell, int nColumn, int nFirstVisible) 
		{	
			int nLevel = 0;
			int nImageIndex = -1;
			bool bSelected = GetItemSelected(objItem);
			Font objFont = null;
			Size objTextSize = Size.Empty;
			Color objForeColor = Color.Empty;
			Color objBackColor = Color.Empty;
			string strText = objItem.GetCellText(nColumn);
			// rcText starts as the whole cell. Only column 0 replaces it with an indented
			// rectangle, so other columns draw across the full cell.
			Rectangle rcText = rcCell;
			Rectangle rcTextBounds = Rectangle.Empty;
			Rectangle rcImage = rcCell;
			StringFormat objFormat = new StringFormat(StringFormat.GenericDefault);
			System.Drawing.Drawing2D.GraphicsState objState = GP.Save();
			zalvevikColumnFormat format = Columns[nColumn].Format;
			ContentAlignment eTextAlign = ContentAlignment.MiddleLeft;
			ContentAlignment eImageAlign = ContentAlignment.MiddleLeft;
			Point ptAltOffset = Point.Empty;

			objFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None;
			// Everything drawn below is clipped to the cell until the restore at the end.
			GP.SetClip(rcCell);
			
			// Determine image alignment
			if(objCellFormat != null && objCellFormat.ImageAlign != 0) 
			{
				// Only a cell-level image alignment brings its alignment offset with it. Column
				// and item alignments leave ptAltOffset at zero.
				ptAltOffset		= objCellFormat.AlignmentOffset;
				eImageAlign	= ConvertAlignment(objCellFormat.ImageAlign, ContentAlignment.MiddleCenter);
			}
			else if(format.ImageAlign != 0) 
			{
				eImageAlign = ConvertAlignment(format.ImageAlign, ContentAlignment.MiddleCenter);
			}
			else if(nColumn == 0) 
			{
				// The item's own image alignment applies only to the first column. Other columns
				// with no format alignment centre their image.
				eImageAlign = objItem.ImageAlign;
			}
			else 
			{
				eImageAlign = ContentAlignment.MiddleCenter;
			}

			if (nColumn == 0) 
			{		
				nLevel = GetLevel(objItem, 0);
				
				// In List mode, top-level rows get no indent, and a top-level row without children
				// keeps the full cell for its text. Nested rows indent 14 pixels per level.
				if(ListType == enumListType.List) 
				{
					if (nLevel == 0) 
					{
						if (objItem.Nodes.Count > 0) 
						{
							// PaintPlusMinus takes rcCell by ref, so on return rcCell is the space
							// left after the marker. The text rectangle is built from that, moved
							// right by m_nBuff, and clipped so text cannot overwrite the marker.
							PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcCell);
							
							rcText = rcCell;
							rcText.Offset(m_nBuff, 0);
							rcText.Width = rcText.Width - m_nBuff;

							GP.SetClip(rcText);
						}
					}
					else 
					{
						if (objItem.Nodes.Count > 0) 
						{
							// A nested row with children indents by its full level. At level 2 the
							// marker starts 28 pixels in.
							rcCell.Offset((nLevel) * 14, 0);
							rcCell.Width = rcCell.Width - (nLevel) * 14;
						
							PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcCell);
							
							rcText = rcCell;
							rcText.Offset(m_nBuff, 0);
							rcText.Width = rcText.Width - m_nBuff;
						}
						else 
						{
							// A childless nested row indents one level less, then OffsetPlusMinus
							// on the parent moves rcCell past the marker area. For example, a leaf
							// at level 2 indents 14 pixels and then skips the marker width.
							rcCell.Offset((nLevel - 1) * 14, 0);
							rcCell.Width = rcCell.Width - (nLevel - 1) * 14;
							
							OffsetPlusMinus(objItem.Parent, ContentAlignment.MiddleCenter, ref rcCell);
							
							rcText = rcCell;
							rcText.Offset(m_nBuff, 0);
							rcText.Width = rcText.Width - m_nBuff;
						}

						GP.SetClip(rcText);
					}
				}
				else // Tree
				{
					// Tree mode always indents by the full level, 14 pixels each. Rows without
					// children call OffsetPlusMinus on themselves, so their text lines up with
					// rows that do show a marker.
					rcCell.Offset((nLevel) * 14, 0);
					rcCell.Width = rcCell.Width - (nLevel) * 14;

					if (objItem.Nodes.Count > 0) 
					{
						PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcCell);
					}
					else 
					{
						OffsetPlusMinus(objItem, ContentAlignment.MiddleCenter, ref rcCell);
					}
					
					rcText = rcCell;
					rcText.Offset(m_nBuff, 0);
					rcText.Width = rcText.Width - m_nBuff;
					
					GP.SetClip(rcText);
				}
			}

			// The cell format's alignment offset moves the text area, and the image placed in it.
			rcText.Offset(ptAltOffset);
			
			// Determine text alignment
			if(objCellFormat != null && objCellFormat.TextAlign != 0) 
			{
				eTextAlign = ConvertAlignment(objCellFormat.TextAlign, ContentAlignment.MiddleLeft);
			}
			else if(format.TextAlign != 0) 
			{
				eTextAlign = ConvertAlignment(format.TextAlign, ContentAlignment.MiddleLeft);
			}
			else 
			{
				eTextAlign = ContentAlignment.MiddleLeft;
			}

			// Paint Image if Image List
			if (ImageList != null) 
			{
				// Image choice: the selected image for a selected row in column 0 comes first,
				// then the cell format's image, then the item's image in column 0. Each index is
				// checked against the image list count, so an out-of-range index falls through to
				// the next choice or to no image.
				if (nColumn == 0 && GetItemSelected(objItem) && objItem.SelectedImageIndex >= 0 && 
					objItem.SelectedImageIndex < ImageList.Images.Count) 
				{
					nImageIndex = objItem.SelectedImageIndex;
				}
				else if (objCellFormat != null && objCellFormat.ImageIndex >= 0 && 
					objCellFormat.ImageIndex < ImageList.Images.Count) 
				{
					nImageIndex = objCellFormat.ImageIndex;
				}
				else if (nColumn == 0 && objItem.ImageIndex >= 0 && 
					objItem.ImageIndex < ImageList.Images.Count) 
				{
					nImageIndex = objItem.ImageIndex;
				}
				else
				{
					nImageIndex = -1;
				}
			}
			else 
			{
				nImageIndex = -1;
			}

			if (nImageIndex >= 0) 
			{
				// The image is placed inside the already indented text rectangle, so it sits after
				// the expand marker.
				rcImage = rcText;

				// Paint CellImages
				PaintImageInRect(GP, rcImage, ImageList.Images[nImageIndex], eImageAlign, objItem.ImageOffset);
			
				// Left-aligned images push the text right, and right-aligned images take space
				// from the right edge; centred images leave rcText as it is. Example: a 16-pixel
				// image with an X offset of 2 aligned left moves the text 19 pixels right and
				// narrows it by 19.
				switch(eImageAlign) 
				{
					case ContentAlignment.TopLeft :
					case ContentAlignment.MiddleLeft :
					case ContentAlignment.BottomLeft :	
						Point ptOffset = objItem.ImageOffset;
						rcText.Offset(ptOffset.X + ImageList.Images[nImageIndex].Width + 1,0);
						rcText.Width = rcText.Width - (objItem.ImageOffset.X + ImageList.Images[nImageIndex].Width + 1);
						break;
					case ContentAlignment.TopRight :
					case ContentAlignment.MiddleRight :
					case ContentAlignment.BottomRight :				
						rcText.Width = rcText.Width - (ImageList.Images[nImageIndex].Width + 1);
						// For right-aligned images the X offset is added back to the width, so a
						// positive offset gives the text more room.
						rcText.Width = rcText.Width + objItem.ImageOffset.X;
						break;
				}
			}
		
			// Convert date for display purposes
			if (Columns[nColumn].DataType == enumDataType.DateTime) 
			{
				// DateTime columns keep their text in stored form and are only reformatted for
				// display here.
				strText = FormatDate(strText);
			}
			
			// Get Selected State
			if(bSelected && SelectedStyle == enumSelectedStyle.Row) 
			{
				// With whole-row selection every cell of a selected row takes the selected colour.
				// That colour is the inactive one while the control does not have focus.
				if(Focused == true) {
					objForeColor = SelectedForeColor;
				}
				else 
				{
					objForeColor = InactiveForeColor;
				}
			}
			else if(bSelected && SelectedStyle == enumSelectedStyle.TextOnly && nColumn == nFirstVisible) 
			{
				if(Focused == true) 
				{
					objForeColor = SelectedForeColor;
				}
				else 
				{
					objForeColor = InactiveForeColor;
				}
			}
			else if (objCellFormat != null && objCellFormat.ForeColor != Color.Empty) 
			{
				objForeColor = objCellFormat.ForeColor;
			}
			else if (format.ForeColor != Color.Empty) 
			{
				objForeColor = format.ForeColor;
			}
			else if (objItem.ForeColor != Color.Empty) 
			{
				objForeColor = objItem.ForeColor;
			}
			else 
			{
				objForeColor = this.ForeColor;
			}
			
			// Get Selected State
			if(bSelected && SelectedStyle == enumSelectedStyle.Row) 
			{
				objFont = SelectedFont;
			}
			else if(bSelected && SelectedStyle == enumSelectedStyle.TextOnly && nColumn == nFirstVisible) 
			{
				objFont = SelectedFont;
			}
			else if (objCellFormat != null && objCellFormat.Font != null) 
			{
				objFont = objCellFormat.Font;
			}
			else if (format.Font != null) 
			{
				objFont = format.Font;
			}
			else if (objItem.Font != null) 
			{
				objFont = objItem.Font;
			}
			else if (this.Font != null) 
			{
				// The font falls back through the same layers, and finally to the parent control's
				// font when the control's own font is null.
				objFont = this.Font;
			}
			else 
			{
				objFont = this.Parent.Font;
			}

			// WrapText Checks
			if (format.WordWrap) 
			{
				// Word wrap is a column setting only. Without it, text stays on one line and is
				// cut off with an ellipsis at the cell edge.
				objFormat.FormatFlags = objFormat.FormatFlags & ~StringFormatFlags.NoWrap;
			}
			else 		
			{
				objFormat.FormatFlags = objFormat.FormatFlags | StringFormatFlags.NoWrap;
			}
			objFormat.Trimming = StringTrimming.EllipsisCharacter;

			if(bSelected && SelectedStyle == enumSelectedStyle.TextOnly && nColumn == nFirstVisible) 
			{
				// For TextOnly selection the text is measured, capped at the text rectangle's size
				// and aligned the same way it will be drawn. The selection fill then covers only
				// the text, not the whole cell.
				objTextSize = TextRenderer.MeasureText(GP, strText, objFont, rcText.Size, TranslateAlignment(eTextAlign) | TextFormatFlags.EndEllipsis);
				objTextSize = new Size(Math.Min(objTextSize.Width, rcText.Width), Math.Min(objTextSize.Height, rcText.Height));
				rcTextBounds = AlignRectangle(objTextSize, rcText, eTextAlign);	
				if(Focused == true) 
				{
					objBackColor = SelectedBackColor;
				}
				else 
				{
					objBackColor = InactiveBackColor;
				}

				// Fill text background
				ZalvevikControlPaint.DrawBackground(GP, rcTextBounds, objBackColor, SelectedBackColorTo, SelectedFillType);

				// Draw Text
				ZalvevikControlPaint.DrawText(GP, strText, objFont, objForeColor, rcText, eTextAlign, objFormat);
			}
			else 
			{
				ZalvevikControlPaint.DrawText(GP, strText, objFont, objForeColor, rcText, eTextAlign, objFormat);
			}

			// The format is disposed here and the graphics state restored, undoing both the cell
			// clip and any text clip set above.
			objFormat.Dispose();
			GP.Restore(objState);
		}

		/// <summary>
		/// Paints every visible cell of one row, left to right. In AutoSize mode nXScroll is a
		/// pixel offset; in the other mode it is the number of visible columns to skip from the
		/// left.
		/// </summary>
		private void PaintCells(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nXScroll) 
		{
			int nCurrent = 0;
			int nColWidth = 0;
			int nColOffset = 0;
			int nNoOfCols = 0;
			int nItemWidth = 0;
			int i = 0;
			int nFirstVisible = -1;
			Rectangle rcCell = rcLine;
			
			// A pre-column, when present, takes PreColumnWidth pixels at the start of the row, and
			// all data columns start after it.
			if(this.PreColumnType != enumPreColumnType.None) 
			{
				nItemWidth = this.PreColumnWidth;
			}

			if(HorzScrollType == enumHorzScrollType.AutoSize) 
			{
				rcCell.X = 0;
				rcCell.Width = 0;
				
				// The loop stops once a cell's left edge passes the row's right edge. Hidden
				// columns add no width.
				for (i = 0; i < Columns.Count && rcCell.Left < rcLine.Right; i++) 
				{
					if (Columns[i].Visible == false) {continue;}
						
					if (nFirstVisible == -1) 
					{
						nFirstVisible = i;
					}

					nColWidth = Columns[i].Width;
					// A cell's X is the sum of earlier visible widths plus the pre-column width
					// minus the pixel scroll. Example: pre-column 20, widths 50 and 80, scroll 30
					// puts column 0 at -10 and column 1 at 40, relative to the row's X.
					rcCell.X = rcLine.X + nColOffset + nItemWidth - nXScroll;
					rcCell.Width = nColWidth;

					nColOffset = nColOffset + nColWidth;

					if (FillList && m_nLastVisible == i) 
					{
						// With FillList the last visible column is stretched to the row's right
						// edge. Math.Max keeps the stretch from shrinking a column that already
						// reaches past the edge.
						rcCell.Width = rcCell.Width + Math.Max(0, rcLine.Right - rcCell.Right);
					}

					// Cells that end at or before the pre-column's edge are scrolled out of view
					// and are not painted. Their widths still count in the offset.
					if (rcCell.Right > rcLine.Left + nItemWidth && rcCell.Width > 0) 
					{
						zalvevikCellFormat objFormat = objItem.GetCellFormat(i);
						
						// Paint Cell Background
						PaintCellBack(GP, objItem, objFormat, rcCell);

						// The column's data type picks the painter. An Image column still goes
						// through the text painter when its cell format defines an image.
						if(Columns[i].DataType == enumDataType.Boolean) 
						{
							PaintCheckBox(GP, objItem, rcCell, i);
						}
						else if(Columns[i].DataType == enumDataType.Image && !IsImageDefined(objFormat)) 
						{
							PaintCellImage(GP, objItem, Columns[i], i, rcCell);
						}
						else 
						{
							PaintCellText(GP, objItem, objFormat, rcCell, i, nFirstVisible);
						}
					}

					// Paint Vertical GridLines
					if (rcCell.Width > 0 && VertGridLines && !objItem.BodyVisible && ItemBorder == enumBorderType.None) 
					{
						using (Pen penSeperator = new Pen(this.VertGridColor)) 
						{
							GP.DrawLine(penSeperator, rcCell.Right - 1, rcCell.Top, rcCell.Right -1, rcCell.Bottom - 1);
						}
					}
				}
			}
			else 
			{
				// Column-scroll mode. nCurrent counts visible columns skipped so far, and drawing
				// starts with the first visible column after nXScroll of them.
				rcCell.X = rcCell.X + nItemWidth;

				// nNoOfCols adds up the drawn widths. The loop ends once that sum is greater than
				// the row width, so the last drawn column may stick out past the edge.
				for (i = 0; i < Columns.Count && nNoOfCols <= rcLine.Width; i++) 
				{
					if (nCurrent >= nXScroll && Columns[i].Visible) 
					{
						if (nFirstVisible == -1) 
						{
							nFirstVisible = i;
						}
						nColWidth = Columns[i].Width;
						// nColOffset holds the previous drawn column's width, and 0 for the first.
						// Adding it each time moves X to the right edge of the column before.
						// Example: widths 50, 80 and 60 with one column scrolled off draw column 1
						// at the start and column 2 80 pixels later.
						rcCell.X = rcCell.X + nColOffset;
						rcCell.Width = nColWidth;

						if (FillList && m_nLastVisible == i) 
						{
							rcCell.Width = rcCell.Width + Math.Max(0, rcLine.Right - rcCell.Right);
						}
						
						// Paint the cell
						if (rcCell.Width > 0) 
						{
							zalvevikCellFormat objFormat = objItem.GetCellFormat(i);

							// Paint Cell Background
							PaintCellBack(GP, objItem, objFormat, rcCell);

							if(Columns[i].DataType == enumDataType.Boolean) 
							{
								PaintCheckBox(GP, objItem, rcCell, i);
							}
							else if(Columns[i].DataType == enumDataType.Image && !IsImageDefined(objFormat)) 
							{
								PaintCellImage(GP, objItem, Columns[i], i, rcCell);
							}
							else 
							{
								PaintCellText(GP, objItem, objFormat, rcCell, i, nFirstVisible);
							}

							// Paint Vertical GridLines
							if (rcCell.Width > 0 && VertGridLines && !objItem.BodyVisible && ItemBorder == enumBorderType.None) 
							{
								using (Pen penSeperator = new Pen(this.VertGridColor)) 
								{
									GP.DrawLine(penSeperator, rcCell.Right - 1, rcCell.Top, rcCell.Right -1, rcCell.Bottom - 1);
								}
							}
						}
					
						nColOffset = nColWidth;
						nNoOfCols = nNoOfCols + nColWidth;
					}
					else if(nCurrent < nXScroll && Columns[i].Visible) 
					{
						nCurrent = nCurrent + 1;
					}
				}
			}
		}
		
		/// <summary>
		/// Draws a check box for a Boolean cell in the style set on the column, aligned within the
		/// cell reduced by one pixel on each side.
		/// </summary>
		private void PaintCheckBox(Graphics GP, zalvevikNodeItem objNode, Rectangle rcItem, int nColumn) 
		{
			Size szBox = new Size(13, 13);
			Image objImage = null;
			Rectangle rcCheckBox = Rectangle.Empty;
			ButtonState eState = ButtonState.Normal;
			enumCheckBox eType = Columns[nColumn].Format.CheckBox;
			ContentAlignment eAlign = ConvertAlignment(Columns[nColumn].Format.CheckAlign, ContentAlignment.MiddleCenter);
			CheckBoxState eBoxState = CheckBoxState.UncheckedNormal;

			// check the item checkedstate
			rcItem.Inflate(-1, -1);
			
			// The cell text is compared in upper case. Empty, "0", "F" and "FALSE" draw as
			// unchecked, and any other text, such as "1" or "yes", draws as checked.
			switch(objNode.GetCellText(nColumn).ToUpper()) 
			{
				case "":
				case "0":
				case "F":
				case "FALSE":
					eBoxState = CheckBoxState.UncheckedNormal;
					eState = ButtonState.Normal;
					break;
				default :
					eBoxState = CheckBoxState.CheckedNormal;
					eState = ButtonState.Checked;
					break;
			}
				
			switch(eType) 
			{
				// Each box is capped to the cell before it is aligned. Flat boxes are aligned as
				// 13 by 13 and then drawn two pixels larger in each direction.
				case enumCheckBox.Flat :
					// Calculate Checkbox Rectangle
					szBox = new Size(Math.Min(szBox.Width, rcItem.Width), Math.Min(szBox.Height, rcItem.Height));
					rcCheckBox = AlignRectangle(szBox, rcItem, eAlign);

					// Paint Checkbox
					rcCheckBox.Height = rcCheckBox.Height + 2;
					rcCheckBox.Width = rcCheckBox.Width + 2;
					ControlPaint.DrawCheckBox(GP, rcCheckBox, eState | ButtonState.Flat);
					break;
				case enumCheckBox.Standard :
					// Calculate Checkbox Rectangle
					szBox = new Size(Math.Min(szBox.Width, rcItem.Width), Math.Min(szBox.Height, rcItem.Height));
					rcCheckBox = AlignRectangle(szBox, rcItem, eAlign);

					// Paint Checkbox
					ControlPaint.DrawCheckBox(GP, rcCheckBox, eState);
					break;
				case enumCheckBox.System :	
					// Calculated Checkbox Rectangle
					if(Application.RenderWithVisualStyles == true) 
					{
						// With visual styles on, the themed glyph size replaces the 13 by 13
						// default before alignment. The themed renderer draws at the aligned
						// top-left point.
						szBox = CheckBoxRenderer.GetGlyphSize(GP, eBoxState);
					}
					szBox = new Size(Math.Min(szBox.Width, rcItem.Width), Math.Min(szBox.Height, rcItem.Height));
					rcCheckBox = AlignRectangle(szBox, rcItem, eAlign);

					// Paint Checkbox
					if(Application.RenderWithVisualStyles == true) 
					{
						CheckBoxRenderer.DrawCheckBox(GP, new Point(rcCheckBox.X, rcCheckBox.Y), eBoxState);
					}
					else 
					{
						ControlPaint.DrawCheckBox(GP, rcCheckBox, eState);
					}
					break;
				// Custom mode draws one of the control's check images at its natural size. Nothing
				// is drawn when the chosen image is null.
				case enumCheckBox.Custom :
					// Select custom image
					if((eState & ButtonState.Inactive) != 0) 
					{
						objImage = this.ImageCheckDisabled;
					}
					else if((eState & ButtonState.Checked) != 0) 
					{
						objImage = this.ImageCheckDown;
					}
					else 
					{
						objImage = this.ImageCheckUp;
					}
                
					// Paint Image
					if (objImage != null) 
					{
						szBox = objImage.Size;
						rcCheckBox = AlignRectangle(szBox, rcItem, eAlign);
						GP.DrawImage(objImage, rcCheckBox.Left, rcCheckBox.Top, rcCheckBox.Width, rcCheckBox.Height);
					}
					break;
			}
		}
		
		/// <summary>
		/// Fills each visible column's background colour down the list body, but only over ordinary
		/// rows. Header rows and the empty area below the last row are cut out of the fill region.
		/// </summary>
		private void PaintColumnBack(Graphics GP, Rectangle rcList, int nXScroll) 
		{	
			int nCurrent = 0;
			int nColWidth = 0;
			int nColOffset = 0;
			int nNoOfCols = 0;
			int nItemWidth = 0;
			int i = 0;
			int nLineHeight = 0;
			int nListHeight = 0;
			Rectangle rcItem = rcList;
			Rectangle rcLine = rcList;
			Region objItems = new Region(rcList);
			zalvevikNodeItem objItem = null;
			
			// Determine Preline Type
			if(PreColumnType != enumPreColumnType.None) 
			{
				nItemWidth = PreColumnWidth;
			}
			
			// Determine rectangles to limit clipping region
			objItem = m_topNodeItem;
			while(nListHeight <= rcList.Height && objItem != null) 
			{
				nLineHeight = LineItemHeight(GP, objItem);
				
				rcLine.Height = nLineHeight;
				
				if(objItem.Header == true) 
				{
					objItems.Exclude(rcLine);
				}

				rcLine.Offset(0, nLineHeight);

				nListHeight = nListHeight + nLineHeight;
				objItem = objItem.NextVisibleNode();	
			}
			
			// If the rows do not fill the list, the space left below them is also removed, so
			// column colours stop at the last row.
			if(nListHeight < rcList.Height) 
			{
				rcLine.Height = rcList.Height - nListHeight;
				objItems.Exclude(rcLine);
			}
			
			// Column positions are worked out exactly as in PaintCells, in both pixel-scroll and
			// column-scroll mode, so the backgrounds line up with the cells drawn over them.
			if(HorzScrollType == enumHorzScrollType.AutoSize) 
			{	
				rcItem.X = 0;
				rcItem.Width = 0;
				
				for (i = 0; i < Columns.Count; i++) 
				{
					if (rcItem.Left >= rcList.Right) {break;}
					
					if (Columns[i].Visible == false) { continue;}
					
					nColWidth = Columns[i].Width;
					rcItem.X = rcList.X + nColOffset + nItemWidth - nXScroll;
					rcItem.Width = nColWidth;

					nColOffset = nColOffset + nColWidth;

					if (FillList && m_nLastVisible == i) 
					{
						rcItem.Width = rcItem.Width + Math.Max(0, rcList.Right - rcItem.Right);
					}

					if (rcItem.Right > rcList.Left + nItemWidth && rcItem.Width > 0) 
					{
						// Paint the column Background
						zalvevikColumnFormat objFormat = Columns[i].Format;
						// The column rectangle is cut to the ordinary-row region. The full rcItem
						// is still passed so a gradient spans the whole column.
						using(Region objPaint = new Region(rcItem)) 
						{
							objPaint.Intersect(objItems);
							ZalvevikControlPaint.FillRegion(GP, objFormat.BackColor, objFormat.BackColorTo, objFormat.FillType, rcItem, objPaint);					
						}
					}
				}
			}
			else 
			{	
				rcItem.X = rcItem.X + nItemWidth;
				
				for (i = 0; i < Columns.Count && nNoOfCols <= rcList.Width; i++) 
				{
					if (nCurrent >= nXScroll && Columns[i].Visible) 
					{
						nColWidth = Columns[i].Width;
						rcItem.X = rcItem.X + nColOffset;
						rcItem.Width = nColWidth;

						if (FillList && m_nLastVisible == i) 
						{
							rcItem.Width = rcItem.Width + Math.Max(0, rcList.Right - rcItem.Right);
						}
						
						if (rcItem.Width > 0) 
						{
							// Paint the column Background
							using (Region objPaint = new Region(rcItem)) 
							{
								objPaint.Intersect(objItems);
								zalvevikColumnFormat objFormat = Columns[i].Format;
								ZalvevikControlPaint.FillRegion(GP, objFormat.BackColor, objFormat.BackColorTo, objFormat.FillType, rcItem, objPaint);
							}
						}
					
						nColOffset = nColWidth;
						nNoOfCols = nNoOfCols + nColWidth;
					}
					else if(nCurrent < nXScroll && Columns[i].Visible) 
					{
						nCurrent = nCurrent + 1;
					}
				}
			}
			// The row region is built fresh on each call and disposed here.
			objItems.Dispose();
		}
		#endregion
		
		#region Header Painting
		/// <summary>
		/// Draws the sort arrow as a small outlined triangle, about 7 by 7 pixels, and takes its
		/// space out of rcHeader so the header text avoids it. Headers 12 pixels wide or less get
		/// no arrow.
		/// </summary>
		private void PaintHeaderArrow(Graphics GP, ref Rectangle rcHeader, int nColumn) 
		{
			if (rcHeader.Width > 12) 
			{
				int nYMid= rcHeader.Top + (rcHeader.Height - 7) / 2 + ArrowOffset.Y;
				int nXMid= 0;
				
				// Right-aligned arrows end 7 pixels left of the right edge plus the X offset, and
				// the header is narrowed by 12 plus that offset. Left-aligned ones span Left+5 to
				// Left+12; for example, with Left 100 and no offset the arrow covers 105 to 112
				// and the text starts at 112.
				if (ArrowAlign == enumArrowAlign.Right) 
				{
					nXMid = rcHeader.Right + ArrowOffset.X;
					rcHeader.Width = rcHeader.Width - (12 + ArrowOffset.X);
				}
				else 
				{
					nXMid = rcHeader.Left + 19 + ArrowOffset.X;
					rcHeader.Offset(12 + ArrowOffset.X, 0);
					rcHeader.Width = rcHeader.Width - (12 + ArrowOffset.X);
				}
				
				// Forward sort draws the flat edge at the top and the point at the bottom. The
				// other direction flips it. The light and dark system pens give the edges a raised
				// look.
				if(SortDirection == enumSortDirection.Forward) 
				{
					GP.DrawLine(SystemPens.ControlLightLight, nXMid - 7, nYMid, nXMid - 10, nYMid + 7);
					GP.DrawLine(SystemPens.ControlDark, nXMid - 14, nYMid, nXMid - 11, nYMid + 7);
					GP.DrawLine(SystemPens.ControlDark, nXMid - 7, nYMid, nXMid - 14, nYMid);
				}
				else 
				{
					GP.DrawLine(SystemPens.ControlLightLight, nXMid - 7, nYMid + 7, nXMid - 10, nYMid);
					GP.DrawLine(SystemPens.ControlDark, nXMid - 14, nYMid + 7, nXMid - 11, nYMid);
					GP.DrawLine(SystemPens.ControlDark, nXMid - 7, nYMid + 7, nXMid - 14, nYMid + 7);
				}
			}
		}
		
		/// <summary>
		/// Draws only the column's image in the header rectangle and returns the value from
		/// PaintImageInRect. It returns 0 when the column index is out of range or no valid image
		/// is set.
		/// </summary>
		private int PaintHeaderClip(Graphics graphics, Rectangle rect, int nCount) 
		{
			int nWidth = 0;
			int imageIndex = -1;
			Image image = null;
			ContentAlignment imageAlign = ContentAlignment.MiddleCenter; 

			if ((nCount >= 0) && (nCount < Columns.Count)) 
			{
				imageIndex = Columns[nCount].ImageIndex;
			}

			if (imageIndex > -1 && ImageList != null && imageIndex >= 0 && imageIndex < ImageList.Images.Count) 
			{
				image = ImageList.Images[imageIndex];
			
				imageAlign = ConvertAlignment(Columns[nCount].ImageAlign, HeaderAlign);
				nWidth = PaintImageInRect(graphics, rect, image, imageAlign, HeaderImageOffset);
			}

			return nWidth;
		}

		/// <summary>
		/// Lays out and draws one header cell's image and text inside its border, after making room
		/// for a sort arrow when this column is the current sort column.
		/// </summary>
		private void PaintHeaderText(Graphics graphics, Rectangle rect, int nCount) 
		{
			int imageIndex = -1;
			int nBorder = BorderSize(HeaderBorder);
			Size szText = Size.Empty;
			Size szImage = Size.Empty;
			Size szFit = Size.Empty;
			Image objImage = null;
			Color objHeaderColor = Color.Empty;
			string strText = string.Empty;
			Rectangle rcText = rect;
			Rectangle rcImage = rect;
			StringFormat objFormat = new StringFormat(StringFormat.GenericDefault);
			ContentAlignment textAlign = ContentAlignment.MiddleCenter;
			ContentAlignment imageAlign = ContentAlignment.MiddleCenter; 

			objFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None;

			// Borders under 2 pixels, and lowered borders, shrink the rectangle by the border plus
			// one pixel on each side. Other borders shrink it by the border size alone.
			if(nBorder < 2) 
			{
				rect.Inflate(-(nBorder + 1), -(nBorder +1));
			}
			else if(HeaderBorder == enumBorderType.Lowered) 
			{
				rect.Inflate(-(nBorder + 1), -(nBorder +1));
			}
			else 
			{
				rect.Inflate(-nBorder, -nBorder);
			}
			
			// Show Sort Arrows
			if (this.SortArrows && Columns[nCount].Sortable == true && Sorted && nCount == SortColumn) 
			{
				// The arrow is painted before layout. Because PaintHeaderArrow shrinks rect by
				// ref, the image and text are laid out in what is left.
				PaintHeaderArrow(graphics, ref rect, nCount);
			}

			if ((nCount >= 0) && (nCount < Columns.Count)) 
			{
				imageIndex = Columns[nCount].ImageIndex;
				strText = Columns[nCount].Text;
				textAlign = ConvertAlignment(Columns[nCount].TextAlign, HeaderAlign);
				imageAlign = ConvertAlignment(Columns[nCount].ImageAlign, HeaderAlign);
			}

			// Fetch Image if Defined
			if (imageIndex > -1 && ImageList != null && imageIndex >= 0 && imageIndex < ImageList.Images.Count) 
			{
				szImage = ImageList.Images[imageIndex].Size;
				objImage = ImageList.Images[imageIndex];
			}

			// Reduce available size by the image
			szFit = rect.Size;
			// Stacked relations take the image height from the space for text. Every other
			// relation, Overlay included, takes the image width. Example: a 100 by 20 header with
			// a 16 by 16 image beside the text leaves 84 by 20 for measuring.
			if((HeaderTextImageRelation & (TextImageRelation.ImageAboveText | TextImageRelation.TextAboveImage)) != 0) 
			{
				szFit.Height = szFit.Height - szImage.Height;
			}
			else 
			{
				szFit.Width = szFit.Width - szImage.Width;
			}

			if(!string.IsNullOrEmpty(strText)) 
			{
				szText = TextRenderer.MeasureText(strText, HeaderFont, szFit);
			}

			// Calculate Text and bounds
			LayoutTextAndImage(rect, szText, textAlign, szImage, imageAlign, HeaderTextImageRelation, out rcText, out rcImage);

			// Draw Image
			if (objImage != null) 
			{
				Point ptOffset = HeaderImageOffset;
				rcImage.Offset(ptOffset.X, HeaderImageOffset.Y);
				graphics.DrawImage(objImage, rcImage.X, rcImage.Y, rcImage.Width, rcImage.Height);
			}

			// Draw Text
			if (strText.Length > 0) 
			{
				Point ptOffset = HeaderTextOffset;
				rcText.Offset(ptOffset.X, HeaderTextOffset.Y);

				// A column's own fore colour overrides the shared header colour when it is set.
				objHeaderColor = (Columns[nCount].ForeColor != Color.Empty) ?
					Columns[nCount].ForeColor : HeaderForeColor;
				
				// Make sure we don't wrap this text
				objFormat.FormatFlags = objFormat.FormatFlags | StringFormatFlags.NoWrap;

				// Make sure to truncate text with ellipsis if need be
				objFormat.Trimming = StringTrimming.EllipsisCharacter;

				ZalvevikControlPaint.DrawText(graphics, strText,	HeaderFont, objHeaderColor, rcText, textAlign, objFormat);
			}
			objFormat.Dispose();
		}
		#endregion
	}
}
