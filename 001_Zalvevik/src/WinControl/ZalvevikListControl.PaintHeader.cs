/*
 * Paints the list control's header strip and the separate layers of a single row. PaintHeader lays
 * out the optional leading column and each visible column. It picks hover or pressed colours from
 * m_nMouseColHeader and m_enumColHeaderStatus, then passes each cell to PaintHeaderText and to
 * either PaintBorderXP or PaintCtrlBorder. For a row, PaintItemBack fills the line,
 * PaintItemHeaderText draws the first column's indent, expand marker, image and text, and
 * PaintItemBodyText draws a wrapped body block across a range of columns. Selection colours depend
 * on Focused and SelectedStyle. With the TextOnly style the row fill skips the selection, and the
 * highlight is drawn only behind the item text. The painters that change clipping save the
 * Graphics state first and restore it at the end, so the caller's clip is unchanged afterwards.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Zalvevik.Drawing;
using System.ComponentModel.Design;

namespace Zalvevik.WinControl
{
    public partial class ZalvevikListControl : zalvevikControl
    {
        #region framework functions

        #region paint functions

        /// <summary>
        /// Paints the header strip, the optional leading column and every visible column header.
        /// nXScroll is a pixel offset when HorzScrollType is Columns; otherwise it is the number of
        /// visible columns to skip from the left. The state is saved first because the leading
        /// column installs a clip that must not outlive this call.
        /// </summary>
        private void PaintHeader(Graphics graphics, Rectangle rect, int nXScroll)
        {
            // nAccWidth is the running left offset: in Columns mode over every visible column, in
            // the other mode over the leading column and the cells drawn so far. nAccTrans counts
            // skipped visible columns, and nAccBoundsW sums drawn widths so the loop stops once the
            // strip is full.
            int nAccWidth = 0;
            int nAccTrans = 0;
            int nAccBoundsW = 0;
            int nLastRight = 0;
            int nStartX = 0;
            bool bFirst = false;
            // rcItem is reused and mutated for every cell; rcPreCol and rcArea serve only the
            // leading column and the clip.
            Rectangle rcItem = rect;
            Rectangle rcPreCol = rect;
            Rectangle rcArea = rect;

            Color clrBackColor = Color.Empty;
            Color clrBackColorTo = Color.Empty;
            enumBorderType enumBorder = enumBorderType.Default;
            enumFillType enumFill = enumFillType.Default;

            GraphicsState gState = graphics.Save();

            // Each cell starts from the full strip with only the height narrowed to HeaderHeight.
            rcItem.Height = HeaderHeight;

            // A Transparent start or end colour leaves the strip unpainted, so whatever lies
            // beneath shows through; the same test guards every per-cell fill below.
            if (HeaderBackColor != Color.Transparent && HeaderBackColorTo != Color.Transparent)
            {
                PaintCtrlBack(graphics, rcItem, HeaderBackColor, HeaderBackColorMiddle, HeaderBackColorTo, HeaderFillType);
            } // if

            if (HorzScrollType == enumHorzScrollType.Columns)
                nStartX = nXScroll;
            else
                nStartX = 0;

            if (PreColumnType != enumPreColumnType.None)
            {
                // The leading column sits at the strip's left edge and ignores nStartX, so it
                // never scrolls with the columns.
                rcPreCol = rcItem;
                rcPreCol.Width = PreColumnWidth;

                // When both the header and the control draw a line border, the cell moves one
                // pixel left and widens by one so its left border lands on the control's own
                // border line instead of beside it.
                if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                {
                    if (m_enumBorderType == enumBorderType.Regular ||
                        m_enumBorderType == enumBorderType.RoundedEdge)
                    {
                        rcPreCol.X -= 1;
                        rcPreCol.Width += 1;
                    } // if
                } // if

                // The top edge is pulled up one pixel onto the line above it: the title's border
                // when a title is shown, otherwise the control's border. The shift needs both that
                // border and the header border to be Regular or RoundedEdge.
                if (DisplayTitle)
                {
                    if ((TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge) &&
                        (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge))
                    {
                        rcPreCol.Y -= 1;
                        rcPreCol.Height += 1;
                    } // if
                }
                else
                {
                    if (m_enumBorderType == enumBorderType.Regular ||
                        m_enumBorderType == enumBorderType.RoundedEdge)
                    {
                        if (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge)
                        {
                            rcPreCol.Y -= 1;
                            rcPreCol.Height += 1;
                        } // if
                    } // if
                } // if

                if (HeaderBackColor != Color.Transparent && HeaderBackColorTo != Color.Transparent)
                {
                    PaintCtrlBack(graphics, rcPreCol, HeaderBackColor, HeaderBackColorMiddle, HeaderBackColorTo, HeaderFillType);
                } // if
                PaintCtrlBorder(graphics, rcPreCol, HeaderBorder, m_clrBorderColor);

                // Columns start right after the leading column. Clipping to the remaining area
                // keeps columns that are scrolled left from painting over it.
                nAccWidth = PreColumnWidth;

                rcArea.Offset(nAccWidth, 0);
                rcArea.Width -= nAccWidth;
                // SetClip replaces any earlier clip with this area; the saved state is restored at
                // the end of the method.
                graphics.SetClip(rcArea);
            } // if

            if (HorzScrollType == enumHorzScrollType.Columns)
            {
                // Pixel scrolling places each visible column at its accumulated offset minus the
                // scroll. The loop ends once the previous cell reaches the strip's right edge.
                // Hidden columns take no space.
                for (int i = 0; i < Columns.Count && rcItem.Left < rect.Right; i++)
                {
                    if (Columns[i].Visible)
                    {
                        if (!bFirst)
                        {
                            bFirst = true;
                        } // if

                        // The column under the mouse gets a solid fill of HeaderDownColor or
                        // HeaderOverColor when that colour is set. Otherwise it falls back to its
                        // normal colours, and the border is HeaderBorder in every case.
                        if (m_nMouseColHeader == i &&
                            m_enumColHeaderStatus != enumColHeaderStatus.None)
                        {
                            if (m_enumColHeaderStatus == enumColHeaderStatus.Down && HeaderDownColor != Color.Empty)
                            {
                                clrBackColor   = HeaderDownColor;
                                enumBorder     = HeaderBorder;
                                clrBackColorTo = Color.Empty;
                                enumFill       = enumFillType.Solid;
                            }
                            else if (m_enumColHeaderStatus == enumColHeaderStatus.Over && HeaderOverColor != Color.Empty)
                            {
                                clrBackColor   = HeaderOverColor;
                                enumBorder     = HeaderBorder;
                                clrBackColorTo = Color.Empty;
                                enumFill       = enumFillType.Solid;
                            }
                            else
                            {
                                // A column's own colours and fill type override the header's;
                                // Empty or Default means the header value is used.
                                if (Columns[i].BackColor != Color.Empty)
                                {
                                    clrBackColor = Columns[i].BackColor;
                                    enumBorder   = HeaderBorder;
                                }
                                else
                                {
                                    clrBackColor = HeaderBackColor;
                                    enumBorder   = HeaderBorder;
                                } // if
                                if (Columns[i].BackColorTo != Color.Empty)
                                {
                                    clrBackColorTo = Columns[i].BackColorTo;
                                }
                                else
                                {
                                    clrBackColorTo = HeaderBackColorTo;
                                } // if

                                if (Columns[i].FillType != enumFillType.Default)
                                {
                                    enumFill = Columns[i].FillType;
                                }
                                else
                                {
                                    enumFill = HeaderFillType;
                                } // if
                            }
                        }
                        else
                        {
                            if (Columns[i].BackColor != Color.Empty)
                            {
                                clrBackColor = Columns[i].BackColor;
                                enumBorder   = HeaderBorder;
                            }
                            else
                            {
                                clrBackColor = HeaderBackColor;
                                enumBorder   = HeaderBorder;
                            } // if
                            if (Columns[i].BackColorTo != Color.Empty)
                            {
                                clrBackColorTo = Columns[i].BackColorTo;
                            }
                            else
                            {
                                clrBackColorTo = HeaderBackColorTo;
                            } // if

                            if (Columns[i].FillType != enumFillType.Default)
                            {
                                enumFill = Columns[i].FillType;
                            }
                            else
                            {
                                enumFill = HeaderFillType;
                            } // if
                        } // if

                        // Example: leading column 20 wide, columns 100 and 80, scroll 30. The
                        // first column gets X = rect.X + 20 - 30 = rect.X - 10 and the second gets
                        // rect.X + 90. The clip hides everything left of rect.X + 20, so 30 pixels
                        // of the first column are cut off.
                        rcItem.X      = rect.X + nAccWidth - nStartX;
                        rcItem.Width  = Columns[i].Width;

                        nAccWidth += Columns[i].Width;

                        // With FillList the last visible column is stretched or shrunk to end
                        // exactly at the strip's right edge. If it starts past that edge its width
                        // becomes zero or less, and the next test skips it.
                        if (FillList && m_nLastVisible == i)
                        {
                            rcItem.Width = rect.Right - rcItem.Left;
                        } // if

                        if (rcItem.Width > 0)
                        {
                            if (bFirst)
                            {
                                // Left-edge overlap: when the leading column and this cell both
                                // draw line borders, or this cell and the control both do, the
                                // cell shifts one pixel left so neighbouring borders share a
                                // single line.
                                if (PreColumnType != enumPreColumnType.None &&
                                    (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge) &&
                                    (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge))
                                {
                                    rcItem.X -= 1;
                                    rcItem.Width += 1;
                                }
                                else if ((enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge) &&
                                    (m_enumBorderType == enumBorderType.Regular ||
                                     m_enumBorderType == enumBorderType.RoundedEdge))
                                {
                                    rcItem.X -= 1;
                                    rcItem.Width += 1;
                                } // if
                            }
                            else if (enumBorder == enumBorderType.Regular ||
                                enumBorder == enumBorderType.RoundedEdge)
                            {
                                rcItem.Width += 1;
                            } // if

                            // The last visible column widens by one pixel so its right border
                            // falls on the control's right border line when both draw lines.
                            if (m_nLastVisible == i)
                            {
                                if ((enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge) &&
                                    (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge))
                                {
                                    rcItem.Width += 1;
                                } // if
                            } // if

                            if (DisplayTitle)
                            {
                                if ((TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge) &&
                                    (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge))
                                {
                                    rcItem.Y -= 1;
                                    rcItem.Height += 1;
                                } // if
                            }
                            else
                            {
                                if (m_enumBorderType == enumBorderType.Regular ||
                                    m_enumBorderType == enumBorderType.RoundedEdge)
                                {
                                    if (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge)
                                    {
                                        rcItem.Y -= 1;
                                        rcItem.Height += 1;
                                    } // if
                                } // if
                            } // if

                            // The order is fill, then text, then border, so the border is drawn on
                            // top of both.
                            if (clrBackColor != Color.Transparent && clrBackColorTo != Color.Transparent)
                            {
                                PaintCtrlBack(graphics, rcItem, clrBackColor, HeaderBackColorMiddle, clrBackColorTo, enumFill);
                            } // if

                            PaintHeaderText(graphics, rcItem, i);

                            // The XP style draws bottom shading and inner separators through
                            // PaintBorderXP instead of a full frame.
                            if (HeaderStyle == enumStyle.XP)
                            {
                                PaintBorderXP(graphics, rcItem, i, enumBorder, m_clrBorderColor);
                            }
                            else
                            {
                                PaintCtrlBorder(graphics, rcItem, enumBorder, m_clrBorderColor);
                            } // if

                            // The one-pixel top adjustments are undone so the next column starts
                            // from the strip's own top and height.
                            rcItem.Y        = rect.Y;
                            rcItem.Height   = HeaderHeight;
                        } // if
                    } // if
                } // for
            }
            else
            {
                // Column-step scrolling: the first nXScroll visible columns are skipped by
                // counting. The rest are laid out from the leading column's right edge until their
                // summed widths reach the strip's width.
                for (int i = 0; i < Columns.Count && nAccBoundsW < rect.Width; i++)
                {
                    if (nAccTrans >= nXScroll && Columns[i].Visible)
                    {
                        if (!bFirst)
                        {
                            bFirst = true;
                        } // if

                        // rcItem.X is the strip's left plus nAccWidth, so a one-pixel border
                        // shift of one cell is not carried into the next. Example: leading width
                        // 20, scroll 1, visible widths 100, 80 and 60. The 100 column is skipped,
                        // the 80 column starts at rect.X + 20 and the 60 column at rect.X + 100,
                        // before any one-pixel border shifts.
                        nLastRight  = Columns[i].Width;

                        rcItem.X = rect.X + nAccWidth;
                        rcItem.Width = nLastRight;

                        // Same colour and fill resolution as in the pixel-scrolling branch.
                        if (m_nMouseColHeader == i &&
                            m_enumColHeaderStatus != enumColHeaderStatus.None)
                        {
                            if (m_enumColHeaderStatus == enumColHeaderStatus.Down && HeaderDownColor != Color.Empty)
                            {
                                clrBackColor   = HeaderDownColor;
                                enumBorder     = HeaderBorder;
                                clrBackColorTo = Color.Empty;
                                enumFill       = enumFillType.Solid;
                            }
                            else if (m_enumColHeaderStatus == enumColHeaderStatus.Over && HeaderOverColor != Color.Empty)
                            {
                                clrBackColor   = HeaderOverColor;
                                enumBorder     = HeaderBorder;
                                clrBackColorTo = Color.Empty;
                                enumFill       = enumFillType.Solid;
                            }
                            else
                            {
                                if (Columns[i].BackColor != Color.Empty)
                                {
                                    clrBackColor = Columns[i].BackColor;
                                    enumBorder   = HeaderBorder;
                                }
                                else
                                {
                                    clrBackColor = HeaderBackColor;
                                    enumBorder   = HeaderBorder;
                                } // if
                                if (Columns[i].BackColorTo != Color.Empty)
                                {
                                    clrBackColorTo = Columns[i].BackColorTo;
                                }
                                else
                                {
                                    clrBackColorTo = HeaderBackColorTo;
                                } // if

                                if (Columns[i].FillType != enumFillType.Default)
                                {
                                    enumFill = Columns[i].FillType;
                                }
                                else
                                {
                                    enumFill = HeaderFillType;
                                } // if
                            }
                        }
                        else
                        {
                            if (Columns[i].BackColor != Color.Empty)
                            {
                                clrBackColor = Columns[i].BackColor;
                                enumBorder   = HeaderBorder;
                            }
                            else
                            {
                                clrBackColor = HeaderBackColor;
                                enumBorder   = HeaderBorder;
                            } // if
                            if (Columns[i].BackColorTo != Color.Empty)
                            {
                                clrBackColorTo = Columns[i].BackColorTo;
                            }
                            else
                            {
                                clrBackColorTo = HeaderBackColorTo;
                            } // if

                            if (Columns[i].FillType != enumFillType.Default)
                            {
                                enumFill = Columns[i].FillType;
                            }
                            else
                            {
                                enumFill = HeaderFillType;
                            } // if
                        } // if

                        // Here FillList only grows the last column to reach the right edge.
                        // Math.Max keeps a column that already extends past the edge from being
                        // shrunk.
                        if (FillList && m_nLastVisible == i)
                        {
                            rcItem.Width += Math.Max( 0, rect.Right - rcItem.Right );
                        } // if

                        if (bFirst)
                        {
                            if (PreColumnType != enumPreColumnType.None &&
                                (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge) &&
                                (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge))
                            {
                                rcItem.X -= 1;
                                rcItem.Width += 1;
                            }
                            else if ((enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge) &&
                                (m_enumBorderType == enumBorderType.Regular ||
                                 m_enumBorderType == enumBorderType.RoundedEdge))
                            {
                                rcItem.X -= 1;
                                rcItem.Width += 1;
                            } // if
                        }
                        else if (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge)
                        {
                            rcItem.Width += 1;
                        } // if

                        if (m_nLastVisible == i)
                        {
                            if ((enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge) &&
                                (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge))
                            {
                                rcItem.Width += 1;
                            } // if
                        } // if

                        if (DisplayTitle)
                        {
                            if ((TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge) &&
                                (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge))
                            {
                                rcItem.Y -= 1;
                                rcItem.Height += 1;
                            } // if
                        }
                        else
                        {
                            if (m_enumBorderType == enumBorderType.Regular ||
                                m_enumBorderType == enumBorderType.RoundedEdge)
                            {
                                if (enumBorder == enumBorderType.Regular || enumBorder == enumBorderType.RoundedEdge)
                                {
                                    rcItem.Y -= 1;
                                    rcItem.Height += 1;
                                } // if
                            } // if
                        } // if

                        if (clrBackColor != Color.Transparent && clrBackColorTo != Color.Transparent)
                        {
                            PaintCtrlBack(graphics, rcItem, clrBackColor, HeaderBackColorMiddle, clrBackColorTo, enumFill );
                        } // if

                        PaintHeaderText(graphics, rcItem, i);

                        if (HeaderStyle == enumStyle.XP)
                        {
                            PaintBorderXP(graphics, rcItem, i, enumBorder, m_clrBorderColor);
                        }
                        else
                        {
                            PaintCtrlBorder(graphics, rcItem, enumBorder, m_clrBorderColor);
                        } // if

                        // nAccWidth and nAccBoundsW grow by this cell's base width, the one for the
                        // next cell's position and the other for the stop test. The leading
                        // column's width is never part of nAccBoundsW.
                        nAccWidth       += nLastRight;
                        nAccBoundsW     = nAccBoundsW + nLastRight;
                        rcItem.Y        = rect.Y;
                        rcItem.Height   = HeaderHeight;
                    }
                    else if (nAccTrans < nXScroll && Columns[i].Visible)
                    {
                        // Only visible columns consume the scroll count, so nXScroll counts
                        // visible columns rather than indexes.
                        nAccTrans++;
                    } // if
                } // for
            } // if

            // Restoring drops the leading-column clip before control returns to the caller.
            graphics.Restore(gState);
        } // PaintHeader

        /// <summary>
        /// Draws the XP decoration for one header cell over its fill and text. Shaded lines run
        /// along the bottom and depend on whether this column is pressed, hovered or idle. Vertical
        /// separators are drawn at both sides unless the column is pressed.
        /// </summary>
        private void PaintBorderXP(Graphics graphics, Rectangle rect, int nColumn, enumBorderType enumBorder, Color clrBorder)
        {
            int multi = 0;
            // Each pen is disposed as soon as its line is drawn.
            Pen pen;
            Rectangle rc = rect;

            // Pressed column: a single line on the bottom pixel row only.
            if (m_enumColHeaderStatus == enumColHeaderStatus.Down &&
                nColumn == m_nMouseColHeader)
            {
                pen = new Pen(Color.FromArgb(203, 199, 184), 1.0f);
                graphics.DrawLine(pen, rc.X, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1);
                pen.Dispose();
            }
            else  if (m_enumColHeaderStatus == enumColHeaderStatus.Over &&
                      nColumn == m_nMouseColHeader)
            {
                // Hovered column: three bottom rows. Each lower row is inset one more pixel at
                // both ends, from X to Right - 1, then X + 1 to Right - 2, then X + 2 to Right -
                // 3.
                pen = new Pen(Color.FromArgb(248, 169, 0), 1.0f);
                graphics.DrawLine(pen, rc.X, rc.Bottom - 3, rc.Right - 1, rc.Bottom - 3);
                pen.Dispose();

                pen = new Pen(Color.FromArgb(252, 194, 71), 1.0f);
                graphics.DrawLine(pen, rc.X + 1, rc.Bottom - 2, rc.Right - 2, rc.Bottom - 2);
                pen.Dispose();

                pen = new Pen(Color.FromArgb(248, 179, 31), 1.0f);
                graphics.DrawLine(pen, rc.X + 2, rc.Bottom - 1, rc.Right - 3, rc.Bottom - 1);
                pen.Dispose();
            }
            else
            {
                // Idle column: three full-width rows on the bottom three pixel rows.
                pen = new Pen(Color.FromArgb(226, 222, 205), 1.0f);
                graphics.DrawLine(pen, rc.X, rc.Bottom - 3, rc.Right - 1, rc.Bottom - 3);
                pen.Dispose();

                pen = new Pen(Color.FromArgb(214, 210, 194), 1.0f);
                graphics.DrawLine(pen, rc.X, rc.Bottom - 2, rc.Right - 1, rc.Bottom - 2);
                pen.Dispose();

                pen = new Pen(Color.FromArgb(203, 199, 184), 1.0f);
                graphics.DrawLine(pen, rc.X, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1);
                pen.Dispose();
            } // if

            // Side separators are skipped only for the pressed column.
            if (m_enumColHeaderStatus != enumColHeaderStatus.Down ||
                nColumn != m_nMouseColHeader)
            {
                // The separators run from Y + 3 to Bottom - 5, so a height above 7 keeps the end
                // at or below the start. At height 8 both ends are Y + 3 and a single point is
                // drawn.
                if (rc.Height > 7)
                {
                    // None returns only after the bottom lines are drawn, so such a cell still
                    // gets its bottom shading.
                    if (enumBorder == enumBorderType.None)
                    {
                        return;
                    } // if

                    // Raised types draw the left line in White and the right line in ControlDark,
                    // and Lowered types swap the two. Any other border type draws both lines in
                    // clrBorder, with the left line one pixel outside the cell because multi is
                    // -1.
                    if (enumBorder == enumBorderType.Raised || enumBorder == enumBorderType.RaisedThin)
                    {
                        pen = new Pen(Color.White);
                    }
                    else if (enumBorder == enumBorderType.Lowered || enumBorder == enumBorderType.LoweredThin)
                    {
                        pen = new Pen(SystemColors.ControlDark);
                    }
                    else
                    {
                        multi = -1;
                        pen = new Pen(clrBorder, 1.0f);
                    } // if
                    graphics.DrawLine(pen, rc.X + multi, rc.Y + 3, rc.X + multi, rc.Bottom - 5);
                    pen.Dispose();

                    if (enumBorder == enumBorderType.Raised || enumBorder == enumBorderType.RaisedThin)
                    {
                        pen = new Pen(SystemColors.ControlDark);
                    }
                    else if (enumBorder == enumBorderType.Lowered || enumBorder == enumBorderType.LoweredThin)
                    {
                        pen = new Pen(Color.White);
                    }
                    else
                    {
                        pen = new Pen(clrBorder, 1.0f);
                    } // if
                    graphics.DrawLine(pen, rc.Right - 1, rc.Y + 3, rc.Right - 1, rc.Bottom - 5);
                    pen.Dispose();
                }
            } // if
        } // PaintBorderXP

        /// <summary>
        /// Fills one row's line rectangle. Selection with the Regular style comes first, then
        /// alternating bands, then the item's own colours. With the TextOnly style the selection is
        /// not filled here; PaintItemHeaderText paints it behind the text instead.
        /// </summary>
        private void PaintItemBack(Graphics graphics, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
        {
            // These stay Empty with a Default fill when no case applies, as for a null item that
            // is neither selected nor banded; DrawBackground receives them unchanged.
            Color clrBackground = Color.Empty;
            Color clrBackgroundTo = Color.Empty;
            enumFillType enumFill = enumFillType.Default;

            if (GetItemSelected(objItem) && SelectedStyle == enumSelectedStyle.Regular)
            {
                // Without focus the same InactiveBackColor is passed as both ends of the fill.
                if (Focused)
                {
                    clrBackground   = SelectedBackColor;
                    clrBackgroundTo = SelectedBackColorTo;
                }
                else
                {
                    clrBackground   = InactiveBackColor;
                    clrBackgroundTo = InactiveBackColor;
                } // if
                enumFill = SelectedFillType;
            }
            else if (AlternateColor)
            {
                clrBackground   = (nLine / AlternateItems) % 2 == 0 ? AltColorEven : AltColorOdd;
                clrBackgroundTo = Color.Empty;
                enumFill        = enumFillType.Solid;
            }
            else if (objItem != null)
            {
                // Header items prefer the control-wide ItemHeaderColor and fall back to their own
                // BackColor when it is Empty. The gradient end and fill type always come from the
                // item.
                if (objItem.Header)
                {
                    if (ItemHeaderColor != Color.Empty)
                    {
                        clrBackground = ItemHeaderColor;
                    }
                    else
                    {
                        clrBackground = objItem.BackColor;
                    } // if
                }
                else
                {
                    clrBackground = objItem.BackColor;
                } // if
                clrBackgroundTo   = objItem.BackColorTo;
                enumFill          = objItem.FillType;
            } // if
            // Set Draw Patterns
            ZalvevikControlPaint.DrawBackground(graphics, rcLine, clrBackground, clrBackgroundTo, enumFill);

        } // PaintItemBack

        /// <summary>
        /// Draws the item's Body as a wrapped block spanning from column BodyColumnStart to column
        /// BodyColumnEnd. A negative start or end means the row's left or right edge. GetCellRect
        /// supplies the column rectangles for the current scroll.
        /// </summary>
        private void PaintItemBodyText(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine, int nXScroll) 
        {
            Rectangle rectStart  = Rectangle.Empty;
            Rectangle rectEnd    = Rectangle.Empty;
            Color  colorFore     = Color.Empty;
            StringFormat strForm = new StringFormat(StringFormat.GenericDefault);

            int nLevel  = -1;
            Point point = Point.Empty;

            strForm.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None;

            if (BodyColumnStart >= 0)
            {
                // Get Column Left
                rectStart = GetCellRect(objItem, rcLine, nXScroll, BodyColumnStart);

                // Column 0 hosts the tree lines. When the body starts there and lines are drawn,
                // the block starts just right of the end point of this item's horizontal line.
                // Example: rcLine.X 0 and end point X 40 move the start to X 41 and shrink its
                // width by 41.
                if (BodyColumnStart == 0 && LineType != enumLineType.None)
                {
                    rectStart = rcLine;

                    // Obtiene el nivel en el que se encuentra el objeto
                    nLevel = GetLevel(objItem, 0);

                    // Obtiene el punto de empieze de la linea horizontal
                    point = GetHorzEndPoint(objItem, nLevel, rectStart);

                    // Realiza los offset y ajustes necesarios
                    rectStart.Offset(point.X - rcLine.X + 1, 0);
                    rectStart.Width -= (point.X - rcLine.X + 1);
                } // if
            }
            else
            {
                // Get Column Left
                rectStart = rcLine;
                
                // The same shift past the tree line applies when the body starts at the row's left
                // edge.
                if (LineType != enumLineType.None)
                {
                    // Obtiene el nivel en el que se encuentra el objeto
                    nLevel = GetLevel(objItem, 0);

                    // Obtiene el punto de empieze de la linea horizontal
                    point = GetHorzEndPoint(objItem, nLevel, rectStart);

                    // Realiza los offset y ajustes necesarios
                    rectStart.Offset(point.X - rcLine.X + 1, 0);
                    rectStart.Width -= (point.X - rcLine.X + 1);
                } // if
            } // if

            if (BodyColumnEnd >= 0)
            {
                // Get Column Right
                rectEnd = GetCellRect(objItem, rcLine, nXScroll, BodyColumnEnd);
            }
            else
            {
                // Get Column Right
                rectEnd = rcLine;
            } // if

            // If the start column ends right of the end column, nothing is drawn. Otherwise the
            // block runs from the start's left to the end's right. Example: a start cell at X 100
            // and an end cell at X 250 with width 80 give width 330 - 100 = 230. A positive
            // BodyIndent then moves the block right and narrows it; a negative indent counts as
            // zero.
            if (rectStart.Right <= rectEnd.Right)
            {
                // Get Cell Rect 
                rcLine = rectStart;
                rcLine.Width = rectEnd.Right - rectStart.Left;
                rcLine.Offset(Math.Max(0, BodyIndent), 0);
                rcLine.Width -= Math.Max(0, BodyIndent);

                // Adjust Foreground
                if (GetItemSelected(objItem) && SelectedStyle == enumSelectedStyle.Regular)
                {
                    // Selection colours apply only with the Regular style, matching
                    // PaintItemBack's fill; otherwise the body always uses BodyForeColor.
                    if (Focused)
                    {
                        colorFore = SelectedForeColor;
                    }
                    else
                    {
                        colorFore = InactiveForeColor;
                    } // if
                }
                else
                {
                    colorFore = BodyForeColor;
                } // if

                // Set Drawing Patterns
                strForm.FormatFlags  = strForm.FormatFlags & ~StringFormatFlags.NoWrap;
                // Wrapping is on, trailing spaces count in measurement and nothing is trimmed, so
                // a long body flows over several lines inside the block, unlike the single-line
                // item text. The font falls back to the parent control's Font when BodyFont is
                // null.
                strForm.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
                strForm.Trimming     = StringTrimming.None;

                // Draw Text
                ZalvevikControlPaint.DrawText(GP, objItem.Body,
                    BodyFont == null ? this.Parent.Font : BodyFont, colorFore,
                    rcLine, ContentAlignment.TopLeft, strForm);
            } // if
            strForm.Dispose();
        } // PaintItemBodyText

        /// <summary>
        /// Draws the first column of a row: indentation by tree level, the expand marker, an
        /// optional image, then the item text on one line with an ellipsis. Column 0's cell format,
        /// when present, overrides alignment, text offset, image, font and colour. Every clip set
        /// here is undone by restoring the saved state at the end.
        /// </summary>
        private void PaintItemHeaderText(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
        {
            // Declarations
            int nImageIndex          = -1;
            int nLevel               = 0;
            // Read once and reused for the image choice, the text colour and the TextOnly
            // highlight.
            bool bSelected           = GetItemSelected(objItem);
            Font fontText            = null;
            Size sizetext            = Size.Empty;
            Color clrFore            = Color.Empty;
            Color clrBackground      = Color.Empty;
            Rectangle rectLine       = rcLine;
            Rectangle rectImg        = Rectangle.Empty;
            Rectangle rectLineBack   = rcLine;
            StringFormat strF        = new StringFormat(StringFormat.GenericDefault);
            // Null means the item's own settings are used throughout.
            zalvevikCellFormat colForm    = objItem.GetCellFormat(0);
            GraphicsState gState     = GP.Save();

            ContentAlignment enumContAlignText = ContentAlignment.MiddleLeft;
            ContentAlignment enumContAlignImg  = ContentAlignment.MiddleLeft;
            Point ptOffsetText                = Point.Empty;

            strF.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None;

            // Nivel en que se encuentra el objeto
            nLevel = GetLevel(objItem, 0);

            // Adapt Column
            GP.SetClip(rcLine);

            if (colForm != null)
            {
                // AlignmentOffset is applied to the text area after indentation and the marker,
                // and the image is positioned inside that moved area as well.
                ptOffsetText = colForm.AlignmentOffset;

                enumContAlignText = ConvertAlignment(colForm.TextAlign, ContentAlignment.MiddleLeft);
                // Text alignment defaults to MiddleLeft. The image alignment comes from the cell
                // format through ConvertAlignment, or from the item when there is no cell format.
                enumContAlignImg  = ConvertAlignment(colForm.ImageAlign, objItem.ImageAlign);
            }
            else
            {
                enumContAlignText = ContentAlignment.MiddleLeft;
                enumContAlignImg  = objItem.ImageAlign;
            } // if

            // Realizar ajustes para acomodar contenido
            if (ListType == enumListType.Standard)
            {
                // Standard list, indented 14 pixels per level. Top-level items get no indent and a
                // marker only when they have children. Deeper items with children are indented
                // level × 14 before the marker. Childless ones are indented (level − 1) × 14 and
                // then passed with their parent to OffsetPlusMinus. Example at level 2: 28 pixels
                // with children, 14 pixels plus that adjustment without.
                if (nLevel == 0)
                {
                    // A top-level item without children keeps the whole line as its text area,
                    // with no m_nBuff gap.
                    if (objItem.Nodes.Count > 0)
                    {
                        // PaintPlusMinus takes rcLine by reference, so the rectangle after the
                        // call carries its adjustment. The text area then starts m_nBuff pixels to
                        // the right, and clipping to it keeps the text off the marker.
                        PaintPlusMinus(GP, objItem, enumContAlignText, ref rcLine);
                        rectLine = rcLine;
                        rectLine.Offset(m_nBuff, 0);
                        rectLine.Width -= m_nBuff;
                        GP.SetClip(rectLine);
                    } // if
                }
                else
                {
                    if (objItem.Nodes.Count > 0)
                    {
                        rcLine.Offset(nLevel * 14, 0);
                        rcLine.Width -= (nLevel * 14);
                        PaintPlusMinus(GP, objItem, enumContAlignText, ref rcLine);
                        rectLine = rcLine;
                        rectLine.Offset(m_nBuff, 0);
                        rectLine.Width -= m_nBuff;
                    }
                    else
                    {
                        rcLine.Offset((nLevel - 1) * 14, 0);
                        rcLine.Width -= ((nLevel - 1) * 14);
                        OffsetPlusMinus(objItem.Parent, enumContAlignText, ref rcLine);
                        rectLine = rcLine;
                        rectLine.Offset(m_nBuff, 0);
                        rectLine.Width -= m_nBuff;
                    } // if
                    GP.SetClip(rectLine);
                } // if
            }
            else
            {
                // Other list types always indent level × 14. They either paint the item's own
                // marker or call OffsetPlusMinus with the item itself rather than its parent.
                rcLine.Offset( nLevel * 14, 0);
                rcLine.Width -= (nLevel * 14);
                if (objItem.Nodes.Count > 0)
                {
                    PaintPlusMinus(GP, objItem,  enumContAlignText, ref rcLine);
                }
                else
                {
                    OffsetPlusMinus(objItem,  enumContAlignText, ref rcLine);
                } // if
                rectLine = rcLine;
                rectLine.Offset(m_nBuff, 0);
                rectLine.Width -= m_nBuff;
                GP.SetClip(rectLine);
            } // if

            // Font Offset
            rectLine.Offset(ptOffsetText);

            // Image order: the selected image while the item is selected, then the cell format's
            // image, then the item's image. An index outside the ImageList passes to the next
            // choice. With no ImageList no image is drawn.
            if (ImageList != null)
            {
                if (bSelected && objItem.SelectedImageIndex >= 0 &&
                    objItem.SelectedImageIndex < ImageList.Images.Count)
                {
                    nImageIndex = objItem.SelectedImageIndex;
                }
                else if (colForm != null && colForm.ImageIndex >= 0 && colForm.ImageIndex < ImageList.Images.Count)
                {
                    nImageIndex = colForm.ImageIndex;
                }
                else if (objItem.ImageIndex >= 0 && objItem.ImageIndex < ImageList.Images.Count)
                {
                    nImageIndex = objItem.ImageIndex;
                }
                else
                {
                    nImageIndex = -1;
                } // if
            }
            else
            {
                nImageIndex = -1;
            } // if

            if (nImageIndex >= 0)
            {
                // Create Rect
                rectImg = rectLine;

                // Draw Image
                PaintImageInRect(GP, rectImg, ImageList.Images[nImageIndex], enumContAlignImg, objItem.ImageOffset);

                // The text area gives up the image's room only for left and right alignments.
                // Left: the text moves right by ImageOffset.X + width + 1; a 16-pixel image with
                // offset 2 moves it 19 pixels and narrows it by 19. Right: the width drops by
                // width + 1 and then grows by ImageOffset.X. Centre alignments leave the text area
                // unchanged.
                switch (enumContAlignImg)
                {
                    case ContentAlignment.MiddleLeft:
                    case ContentAlignment.BottomLeft:
                    case ContentAlignment.TopLeft:
                        rectLine.Offset(objItem.ImageOffset.X + ImageList.Images[nImageIndex].Width + 1, 0);
                        rectLine.Width = rectLine.Width - objItem.ImageOffset.X - (ImageList.Images[nImageIndex].Width + 1);
                        break;

                    case ContentAlignment.TopRight:
                    case ContentAlignment.MiddleRight:
                    case ContentAlignment.BottomRight:
                        rectLine.Width -= (ImageList.Images[nImageIndex].Width + 1);
                        rectLine.Width += objItem.ImageOffset.X;
                        break;
                } // switch
            } // if

            // Adjust Font
            if (colForm != null && colForm.Font != null)
            {
                // Font order: cell format, then item, then the control's Font.
                fontText = colForm.Font;
            }
            else
            if (objItem.Font != null)
            {
                fontText = objItem.Font;
            }
            else
            {
                fontText = this.Font;
            } // if

            // Adjust Color 
            if (bSelected)
            {
                // Selection overrides every other text colour in either selected style. Otherwise
                // the order is cell format, then item, then the control's ForeColor, with Empty
                // meaning not set.
                if (Focused)
                {
                    clrFore = SelectedForeColor;
                }
                else
                {
                    clrFore = InactiveForeColor;
                } // if
            }
            else
            if (colForm != null && colForm.ForeColor != Color.Empty)
            {
                clrFore = colForm.ForeColor;
            }
            else
            if (objItem.ForeColor != Color.Empty)
            {
                clrFore = objItem.ForeColor;
            }
            else
            {
                clrFore = this.ForeColor;
            } // if

            // Set Drawign Patterns
            strF.FormatFlags |= StringFormatFlags.NoWrap;
            // Item text stays on one line and is cut with an ellipsis when it does not fit.
            strF.Trimming = StringTrimming.EllipsisCharacter;

            // Draw Back
            if (SelectedStyle == enumSelectedStyle.TextOnly && bSelected)
            {
                // TextOnly selection: the text is measured with the same alignment and an end
                // ellipsis, clamped to the text area and aligned the same way, so the highlight
                // covers only the visible text. The highlight is painted before the text, and
                // SelectedBackColorTo is the gradient end even without focus.
                sizetext = TextRenderer.MeasureText(GP, objItem.Text, fontText, rectLine.Size,
                    TranslateAlignment(enumContAlignText) | TextFormatFlags.EndEllipsis);
                sizetext = new Size(Math.Min(sizetext.Width, rectLine.Width),
                    Math.Min(sizetext.Height, rectLine.Height));
                rectLineBack = AlignRectangle(sizetext, rectLine, enumContAlignText);

                // Adjust Colors
                if (Focused)
                    clrBackground = SelectedBackColor;
                else
                    clrBackground = InactiveBackColor;
                ZalvevikControlPaint.DrawBackground(GP, rectLineBack, clrBackground, SelectedBackColorTo, SelectedFillType);

                // Draw Text
                ZalvevikControlPaint.DrawText(GP, objItem.Text, fontText, clrFore, rectLine, enumContAlignText, strF);
            }
            else
            {
                ZalvevikControlPaint.DrawText(GP, objItem.Text, fontText, clrFore, rectLine, enumContAlignText, strF);
            } // if

            // Release
            strF.Dispose();

            // Restore
            GP.Restore(gState);
        } // PaintItemHeaderText

        #endregion

        #endregion
    } // ZalvevikListControl
} // Zalvevik.WinControl
