/*
 * Prints the list onto a page Graphics. PrintItems walks the visible nodes from a start node and
 * sizes each row with LineItemHeight. It prints each row with PrintItem, which calls PrintText and
 * PrintPreColumn, and records each row's rectangle for PrintNodeLines, which draws the parent and
 * child connecting lines once all rows are down. PrintTitle and PrintHeaderText print the title
 * band and column header text separately. The shared fields m_mapNodeToRect and m_arrNodeKeys are
 * cleared and refilled on every row pass. PrintPageControl switches between the control's own
 * colours and the print colours.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Collections;
using Zalvevik.Drawing;

namespace Zalvevik.WinControl
{
    // This class is designed to be a base class for controls which need to display a list of items. 
    // This class offers numerous properties and can easily be inherited to produce many kinds of list type controls.
    public partial class ZalvevikListControl:  zalvevikControl
    {
        #region Private Methods
        
        /// <summary>
        /// Prints one row into rcLine in this order: background, then either the header cells or
        /// the row text with its optional body strip, then an item border or a horizontal grid
        /// line, and last the leading column. nLine is the row's index in the visible sequence and
        /// reaches only the background and the leading column. nColumn is passed through to the
        /// cell and text methods.
        /// </summary>
        private void PrintItem(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine, int nColumn)
        {
            int nPreColWidth = 0;
            int nGridWidth = -1;
            // rcOrg keeps the full row bounds, because rcLine is shrunk and moved below for the
            // text and body while the border and leading column need the untouched rectangle.
            Rectangle rcOrg = rcLine;
            Color clrGrid = Color.Empty;

            PrintItemBack(GP, objItem, rcLine, nLine);
            //Paint PreColumnItem
            if (nColumn == 0 && PreColumnType != enumPreColumnType.None)
            {
                // Space for the leading column is reserved only when printing column 0, so other
                // column slices keep their full width.
                nPreColWidth = PreColumnWidth;
            }
            //Print Item
            if (DisplayHeader && Columns.Count > 0)
            {
                // With a visible header and at least one column the cells carry all of the row
                // content, so the body, border and grid steps in the else branch are skipped.
                PrintCells(GP, objItem, rcLine, nColumn);
            }
            else
            {
                // When the item shows a body strip, the text part loses HeightOffset pixels at its
                // bottom, unless the line height equals MIN_LINEHEIGHT. For example, a 40 pixel
                // line with HeightOffset 15 prints its text in the top 25 pixels.
                if (objItem.BodyVisible && objItem.HeightOffset > 0 )
                {
                    int nItemHeight = LineItemHeight(GP, objItem);
                    if (nItemHeight != MIN_LINEHEIGHT)
                        rcLine.Height -= objItem.HeightOffset;
                }
                // Text starts to the right of the leading column. nPreColWidth is zero when no
                // leading column is reserved.
                rcLine.Offset(nPreColWidth, 0);
                rcLine.Width -= nPreColWidth;
                if (objItem.Header)
                    PrintItemHeaderText(GP, objItem, rcLine, nColumn);
                else
                    PrintText(GP, objItem, rcLine, nColumn);
                //Print Item Body
                if (objItem.BodyVisible && objItem.HeightOffset > 0)
                {
                    int nItemHeight = LineItemHeight(GP, objItem);
                    if (nItemHeight != MIN_LINEHEIGHT)
                    {
                        // The body strip sits directly under the text part. With Y 100, height 40
                        // and HeightOffset 15, the text covers 100 to 125 and the body 125 to 140,
                        // so the body's bottom equals the full row's bottom.
                        rcLine.Offset(0, rcLine.Height);
                        rcLine.Height = objItem.HeightOffset;
                        PrintItemBodyText(GP, objItem, rcLine, nLine, nColumn);
                    }
                }
                //Print Item Border
                if (ItemBorder != enumBorderType.None)
                {
                    // The border uses the full row height from rcOrg, less the leading column, not
                    // the shrunk text or body rectangle.
                    rcLine = rcOrg;
                    rcLine.Offset(nPreColWidth, 0);
                    rcLine.Width -= nPreColWidth;
                    PrintItemBorder(GP, objItem, rcLine);
                }
                else
                {
                    // A grid line is printed only when no item border is drawn.
                    if (HorzGridLines)
                    {
                        // A per-item grid colour (when not empty) and width (when above zero) win.
                        // Otherwise the control values apply.
                        if (objItem.HorzGridColor != Color.Empty)
                            clrGrid = objItem.HorzGridColor;
                        else
                            clrGrid = HorzGridColor;
                        if (objItem.HorzGridWidth > 0)
                            nGridWidth = objItem.HorzGridWidth;
                        else
                            nGridWidth = HorzGridWidth;
                        // Math.Max keeps the pen at least 1 pixel wide, even when both widths are
                        // zero or negative.
                        using (Pen penGrid = new Pen(clrGrid, Math.Max(1, nGridWidth)))
                        {
                            // The line runs along the last pixel row of rcLine. The shrink and
                            // body conditions above are identical, so rcLine is either the full
                            // row or the body strip, and both end at the row's bottom.
                            GP.DrawLine(penGrid, rcLine.Left, rcLine.Bottom - 1, rcLine.Right - 1, rcLine.Bottom - 1);
                        }
                    }
                   
                }
            }
            //Print PreColumnType
            if (nColumn == 0 && PreColumnType != enumPreColumnType.None)
            {
                // The leading column is printed last, over the original bounds, so its background
                // and border cover whatever was drawn in that strip.
                rcLine = rcOrg;
                PrintPreColumn(GP, objItem, rcLine, nLine);
            }
        }

        /// <summary>
        /// Screen-painting counterpart of the row loop. It paints the column backgrounds with the
        /// horizontal scroll offset, paints up to nMaxItems visible rows from objItem with
        /// PaintItem, and finishes with PaintNodeLines. Its bookkeeping of row rectangles matches
        /// the printing overload below.
        /// </summary>
        private void PrintItems(Graphics graphics, Rectangle rcList, zalvevikNodeItem objItem,
                                int nMaxItems, int nxScroll)
        {
            int nTotalHeight = 0;
            int nItemHeight = 0;
            int nLine = 0;
            int nViewable = 0;
            Rectangle cRect = rcList;
            //Print Column
            if (DisplayHeader && Columns.Count > 0)
            {
                PaintColumnBack(graphics, rcList, nxScroll);
            }
            //Print TopNode
            nLine = GetIndexFromNode(objItem);
            // The node map and key list are shared fields reused on every call. Clearing them
            // first keeps rows from an earlier pass out of the line pass. They are only filled
            // when lines will be drawn.
            if (LineType != enumLineType.None)
            {
                m_mapNodeToRect.Clear();
                m_arrNodeKeys.Clear();
            }
            // The loop stops at the end of the visible nodes (null) or after nMaxItems rows,
            // whichever comes first.
            while (objItem != null && nViewable < nMaxItems)
            {
                // Each row's height comes from LineItemHeight, so rows of mixed height stack:
                // cRect moves down by exactly the height just used.
                nItemHeight = LineItemHeight(graphics, objItem);
                cRect.Height = nItemHeight;
                PaintItem(graphics, objItem, cRect, nLine, nxScroll);
                if (LineType != enumLineType.None)
                {
                    // Recording each node's rectangle lets the line pass look up where a parent, a
                    // sibling or the first and last rows sit. The ArrayList keeps row order, which
                    // the Hashtable does not.
                    m_mapNodeToRect.Add(objItem, cRect);
                    m_arrNodeKeys.Add(new zalvevikNodeItemInfo(objItem, false));
                }
                cRect.Offset(0, nItemHeight);
                nTotalHeight += nItemHeight;
                objItem = objItem.NextVisibleNode();
                nLine++;
                nViewable++;
            }
            // Lines are drawn after all rows, so no later row background covers them.
            if (LineType != enumLineType.None)
            {
                PaintNodeLines(graphics, m_arrNodeKeys, m_mapNodeToRect, rcList);
            }
        }
        /// <summary>
        /// Printing overload of the row loop. It prints column slice nColumn of up to nMaxItems
        /// rows from objItem into rcList, then the connecting lines. It first stores rcList.Width
        /// in the shared field m_nPrintColWidth.
        /// </summary>
        private void PrintItems(Graphics graphics, Rectangle rcList, zalvevikNodeItem objItem,
            int nMaxItems, int nColumn, int nxScroll)
        {
            int nTotalHeight = 0;
            int nItemHeight = 0;
            int nLine = 0;
            int nViewable = 0;
            Rectangle cRect = rcList;
            m_nPrintColWidth = rcList.Width;
            if (DisplayHeader && Columns.Count > 0)
            {
                // Unlike the painting overload, PrintColumnBack also receives the start node, row
                // limit and column index.
                PrintColumnBack(graphics, rcList,objItem,nMaxItems,nColumn);
            }
            //Print TopNode
            nLine = GetIndexFromNode(objItem);
            if (LineType != enumLineType.None)
            {
                m_mapNodeToRect.Clear();
                m_arrNodeKeys.Clear();
            }
            // Same termination rule as above: null at the end of the visible nodes, or nMaxItems
            // rows printed.
            while (objItem != null && nViewable < nMaxItems)
            {
                nItemHeight = LineItemHeight(graphics, objItem);
                cRect.Height = nItemHeight;
                nTotalHeight += nItemHeight;
                PrintItem(graphics, objItem, cRect, nLine, nColumn);
                if (LineType != enumLineType.None)
                {
                    // Rectangles are recorded in print order for PrintNodeLines.
                    m_mapNodeToRect.Add(objItem, cRect);
                    m_arrNodeKeys.Add(new zalvevikNodeItemInfo(objItem, false));
                }
                cRect.Offset(0, nItemHeight);
                objItem = objItem.NextVisibleNode();
                nLine++;
                nViewable++;
            }
            if (LineType != enumLineType.None)
            {
                // PrintNodeLines returns without drawing when no row was recorded, for example
                // when objItem is null or nMaxItems is zero.
                PrintNodeLines(graphics, m_arrNodeKeys, m_mapNodeToRect, rcList);
            }
        }
        /// <summary>
        /// Draws connecting lines for the rows on this page, using arrayKeys for row order and
        /// mapNodeToRect for each row's rectangle. Where a parent or sibling lies above or below
        /// the page, the line runs to rcList's top or bottom edge instead. Tree mode connects only
        /// nodes that have children, while outline mode connects every node. The pen is disposed
        /// and any saved clip restored at the end.
        /// </summary>
        private void PrintNodeLines(Graphics graphics, ArrayList arrayKeys, Hashtable mapNodeToRect,
            Rectangle rcList)
        {
            zalvevikNodeItem nodeItemFirstLevel = null;
            zalvevikNodeItem nodeItem = null;
            zalvevikNodeItem nodeItemPrev = null;
            zalvevikNodeItem nodeItemNext = null;
            GraphicsState gs = null;
            Rectangle rectCurr = Rectangle.Empty;
            Rectangle rectNext = Rectangle.Empty;
            Rectangle rectClear = Rectangle.Empty;
            zalvevikNodeItemInfo keyInfo;
            Point pntStart = Point.Empty;
            Point pntEnd = Point.Empty;
            bool bFirstLevel = false;
            bool bVisited = false;
            int i = 0;
            int j = 0;
            // nRowLevel tracks the shallowest level among the page's rows, and nodeItemFirstLevel
            // the first row found at that level. Both drive the ancestor lines after each loop.
            int nMinLevel = -1;
            int nRowLevel = Int32.MaxValue;
            int nCurrLevel = -1;
            int nPrevLevel = -1;
            Pen pen;
            if (mapNodeToRect.Count == 0)
                return;
            //Create Pen
            pen = new Pen(LineColor);
            // Dotted lines get a dot pattern; any other line type keeps the pen's default solid
            // style.
            if (LineType == enumLineType.Dotted)
                pen.DashStyle = DashStyle.Dot;
            //Clip to Drawing Rect
            if (DisplayHeader && Columns.Count > 0)
            {
                // With columns shown, drawing is clipped to the first row's column 0 cell
                // rectangle, stretched to the whole list height, so the lines stay inside that
                // column. The graphics state is saved first so the clip can be restored.
                rectNext = GetCellRect(((zalvevikNodeItemInfo)arrayKeys[0]).m_objKey, rcList, 0, 0);
                rectNext.Height = rcList.Height;
                gs = graphics.Save();
                graphics.SetClip(rectNext);
            }
            if (ListType == enumListType.Tree)
            {
                //For Tree use temp list
                for (i = 0; i < arrayKeys.Count; i++)
                {
                    nodeItem = ((zalvevikNodeItemInfo)arrayKeys[i]).m_objKey;
                    //Get Node Level
                    nCurrLevel = GetLevel(nodeItem, 0);
                    //Check row level
                    if (nPrevLevel != nCurrLevel)
                    {
                        nPrevLevel = nCurrLevel;
                        bFirstLevel = false;
                    }
                    //Check Min Level
                    if (nCurrLevel < nRowLevel)
                    {
                        nRowLevel = nCurrLevel;
                        nodeItemFirstLevel = nodeItem;
                    }
                    //Print Horz Indent Line
                    if (nodeItem.Nodes.Count > 0)
                    {
                        rectCurr = (Rectangle)mapNodeToRect[nodeItem];
                        pntStart = GetHorzStartPoint(nodeItem, nCurrLevel, rectCurr);
                        if (LineType == enumLineType.Dotted)
                            pntStart.Offset(1, 0);
                        pntEnd = GetHorzEndPoint(nodeItem, nCurrLevel, rectCurr);
                        graphics.DrawLine(pen, pntStart, pntEnd);
                    }
                    //Print Top/Bottom Vert Indent Line
                    if (!bFirstLevel)
                    {
                        nodeItemPrev = nodeItem.PrevNode;
                        // When the previous sibling is not on this page and both nodes have
                        // children, the sibling line is drawn from the top edge of rcList down to
                        // this node.
                        if (nodeItemPrev != null && !mapNodeToRect.ContainsKey(nodeItemPrev) &&
                            nodeItem.Nodes.Count > 0 && nodeItemPrev.Nodes.Count > 0)
                        {
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntEnd = GetVertEndPoint(nodeItem, nCurrLevel, rectClear);
                            pntStart = GetVertStartPoint(nodeItemPrev, nCurrLevel, rectClear);
                            pntStart.Y = rcList.Top;
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                        bFirstLevel = true;
                    }
                    //Print First Child Indent Line
                    if (nodeItem.Parent != null && nodeItem.Parent.FirstNode == nodeItem &&
                        nodeItem.Parent.Nodes.Count > 0 && nodeItem.Nodes.Count > 0)
                    {
                        if (mapNodeToRect.ContainsKey(nodeItem.Parent))
                        {
                            rectCurr = (Rectangle)mapNodeToRect[nodeItem.Parent];
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntEnd = GetVertEndPoint(nodeItem, nCurrLevel, rectClear);
                            pntStart = new Point(pntEnd.X, rectCurr.Bottom - 1);
                        }
                        else
                        {
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntEnd = GetVertEndPoint(nodeItem, nCurrLevel, rectClear);
                            pntStart = new Point(pntEnd.X, rcList.Y);
                        }
                        graphics.DrawLine(pen, pntStart, pntEnd);
                    }
                    //Get next node
                    j = i + 1;
                    while (j < arrayKeys.Count)
                    {
                        keyInfo = (zalvevikNodeItemInfo)arrayKeys[j];
                        if ((nodeItem.Parent == null && keyInfo.m_objKey.Parent == null) || nodeItem.Parent == keyInfo.m_objKey.Parent)
                        {
                            nodeItemNext = ((zalvevikNodeItemInfo)arrayKeys[j]).m_objKey;
                            break;
                        }
                        else
                        {
                            j++;
                        }
                    }
                    //Print Inner Vert Indent Line
                    if (nodeItemNext != null)
                    {
                        if (nodeItem.Nodes.Count > 0 && nodeItemNext.Nodes.Count > 0)
                        {
                            rectCurr = (Rectangle)mapNodeToRect[nodeItem];
                            rectClear = (Rectangle)mapNodeToRect[nodeItemNext];
                            pntStart = GetVertStartPoint(nodeItem, nCurrLevel, rectCurr);
                            pntEnd = GetVertEndPoint(nodeItemNext, nCurrLevel, rectClear);
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                        nodeItem = null;
                        nodeItemNext = null;
                    }
                    else //Print End Vert Indent Line
                    {
                        // No sibling follows on this page. If the node still has a next sibling,
                        // the line runs from this node down to the bottom of rcList.
                        nodeItemNext = nodeItem.NextNode;
                        if (nodeItemNext != null && nodeItem.Nodes.Count > 0 && nodeItemNext.Nodes.Count > 0)
                        {
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntStart = GetVertStartPoint(nodeItem, nCurrLevel, rectClear);
                            pntEnd = GetVertEndPoint(nodeItemNext, nCurrLevel, rectClear);
                            pntEnd.Y = rcList.Bottom;
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                        nodeItem = null;
                        nodeItemNext = null;
                    }
                }
                //Process the first Level Parent Node
                nRowLevel--;
                for (; nRowLevel >= 0; nRowLevel--)
                {
                    if (nodeItemFirstLevel.Parent != null)
                    {
                        nodeItemNext = nodeItemFirstLevel.Parent.NextNode;
                        if (nodeItemNext != null && nodeItemFirstLevel.Parent.Nodes.Count > 0 && nodeItemNext.Nodes.Count > 0)
                        {
                            // The X positions come from GetLevelPoint against the first and last
                            // recorded rows, while the Y values are forced to rcList's top and
                            // bottom.
                            rectCurr = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[0]).m_objKey];
                            pntStart = GetLevelPoint(nodeItemFirstLevel.Parent, nRowLevel, rectCurr);
                            pntStart.Y = rcList.Top;
                            rectCurr = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[arrayKeys.Count - 1]).m_objKey];
                            pntEnd = GetLevelPoint(nodeItemNext, nRowLevel, rectCurr);
                            pntEnd.Y = rcList.Bottom;
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                    }
                    nodeItemFirstLevel = nodeItemFirstLevel.Parent;
                }
            }
            else
            {
                //For Outline use mapNodeToRect
                for (i = 0; i < arrayKeys.Count; i++)
                {
                    nodeItem = ((zalvevikNodeItemInfo)arrayKeys[i]).m_objKey;
                    // bVisited marks a row that an earlier sibling's walk already reached as a
                    // leaf. Such a row draws no sibling line of its own.
                    bVisited = ((zalvevikNodeItemInfo)arrayKeys[i]).m_bVisited;
                    //Get Node Level
                    nCurrLevel = GetLevel(nodeItem, 0);
                    //Check row level
                    if (nPrevLevel != nCurrLevel)
                    {
                        nPrevLevel = nCurrLevel;
                        bFirstLevel = false;
                    }
                    //Check Min Level
                    if (nCurrLevel < nRowLevel)
                    {
                        nRowLevel = nCurrLevel;
                        nodeItemFirstLevel = nodeItem;
                    }
                    //Print Horz Indent Line
                    rectCurr = (Rectangle)mapNodeToRect[nodeItem];
                    pntStart = GetHorzStartPoint(nodeItem, nCurrLevel, rectCurr);
                    if (LineType == enumLineType.Dotted)
                        pntStart.Offset(1, 0);
                    pntEnd = GetHorzEndPoint(nodeItem, nCurrLevel, rectCurr);
                    graphics.DrawLine(pen, pntStart, pntEnd);
                    //Print Top/Bottom Vert Indent Line
                    if (!bFirstLevel)
                    {
                        nodeItemPrev = nodeItem.PrevNode;
                        // Outline top line: drawn whenever the previous sibling is off the page,
                        // with no children requirement.
                        if (nodeItemPrev != null && !mapNodeToRect.ContainsKey(nodeItemPrev))
                        {
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntEnd = GetVertEndPoint(nodeItem, nCurrLevel, rectClear);
                            pntStart = GetVertStartPoint(nodeItemPrev, nCurrLevel, rectClear);
                            pntStart.Y = rcList.Top;
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                        bFirstLevel = true;
                    }
                    //Print First Child Indent Line
                    if (nodeItem.Parent != null && nodeItem.Parent.FirstNode == nodeItem)
                    {
                        if (mapNodeToRect.ContainsKey(nodeItem.Parent))
                        {
                            rectCurr = (Rectangle)mapNodeToRect[nodeItem.Parent];
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntEnd = GetVertEndPoint(nodeItem, nCurrLevel, rectClear);
                            pntStart = new Point(pntEnd.X, rectCurr.Bottom - 1);
                        }
                        else
                        {
                            rectClear = (Rectangle)mapNodeToRect[nodeItem];
                            pntEnd = GetVertEndPoint(nodeItem, nCurrLevel, rectClear);
                            pntStart = new Point(pntEnd.X, rcList.Y);
                        }
                        graphics.DrawLine(pen, pntStart, pntEnd);
                    }
                    //Get next node
                    j = i + 1;
                    // Example rows: A (parent P, has children), A1 (child of A), B and C (parent
                    // P, leaves), D (parent P, has children). For A the search skips A1, finds B,
                    // then walks B and C marking both visited and stops at D, so one line joins A
                    // to D. B and C draw nothing of their own, and D searches onward.
                    if (!bVisited)
                    {
                        while (j < arrayKeys.Count)
                        {
                            keyInfo = (zalvevikNodeItemInfo)arrayKeys[j];
                            if ((nodeItem.Parent == null && keyInfo.m_objKey.Parent == null) || nodeItem.Parent == keyInfo.m_objKey.Parent)
                            {
                                nodeItemNext = keyInfo.m_objKey;
                                nMinLevel = j;
                                // The walk runs through consecutive same-parent rows. A leaf is
                                // marked visited and extends the run, and the first sibling with
                                // children ends it, left unvisited. A row with another parent
                                // stops the walk, leaving the last leaf as the end.
                                while (nMinLevel < arrayKeys.Count)
                                {
                                    keyInfo = (zalvevikNodeItemInfo)arrayKeys[nMinLevel];
                                    if ((nodeItem.Parent != null || keyInfo.m_objKey.Parent != null) && nodeItem.Parent != keyInfo.m_objKey.Parent)
                                    {
                                        break;
                                    }
                                    else
                                    {
                                        if (keyInfo.m_objKey.Nodes.Count == 0)
                                        {
                                            nodeItemNext = keyInfo.m_objKey;
                                            keyInfo.m_bVisited = true;
                                            // The changed info is written back into arrayKeys so
                                            // that later iterations read the new flag.
                                            arrayKeys[nMinLevel] = keyInfo;
                                        }
                                        else
                                        {
                                            nodeItemNext = keyInfo.m_objKey;
                                            keyInfo.m_bVisited = false;
                                            arrayKeys[nMinLevel] = keyInfo;
                                            break;
                                        }
                                    }
                                    nMinLevel++;
                                }
                                break;
                            }
                            else
                            {
                                j++;
                            }
                        }
                        //Print Inner Vert Indent Line
                        if (nodeItemNext != null)
                        {
                            rectCurr = (Rectangle)mapNodeToRect[nodeItem];
                            rectClear = (Rectangle)mapNodeToRect[nodeItemNext];
                            pntStart = GetVertStartPoint(nodeItem, nCurrLevel, rectCurr);
                            pntEnd = GetVertEndPoint(nodeItemNext, nCurrLevel, rectClear);
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                        else //Print End Vert Indent Line
                        {
                            // No later same-parent row is on the page. If a next sibling exists,
                            // the line runs from this node to the bottom of rcList.
                            nodeItemNext = nodeItem.NextNode;
                            if (nodeItemNext != null)
                            {
                                rectClear = (Rectangle)mapNodeToRect[nodeItem];
                                pntStart = GetVertStartPoint(nodeItem, nCurrLevel, rectClear);
                                pntEnd = GetVertEndPoint(nodeItemNext, nCurrLevel, rectClear);
                                pntEnd.Y = rcList.Bottom;
                                graphics.DrawLine(pen, pntStart, pntEnd);
                            }
                        }
                    }
                    // Cleared on every row, visited or not, so no row inherits the previous row's
                    // sibling.
                    nodeItem = null;
                    nodeItemNext = null;
                }
                //Process the first Level Parent Node
                nRowLevel--;
                for (; nRowLevel >= 0; nRowLevel--)
                {
                    if (nodeItemFirstLevel.Parent != null)
                    {
                        nodeItemNext = nodeItemFirstLevel.Parent.NextNode;
                        if (nodeItemNext != null)
                        {
                            rectCurr = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[0]).m_objKey];
                            pntStart = GetLevelPoint(nodeItemFirstLevel.Parent, nRowLevel, rectCurr);
                            pntStart.Y = rcList.Top;
                            rectCurr = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[arrayKeys.Count - 1]).m_objKey];
                            pntEnd = GetLevelPoint(nodeItemNext, nRowLevel, rectCurr);
                            pntEnd.Y = rcList.Bottom;
                            graphics.DrawLine(pen, pntStart, pntEnd);
                        }
                    }
                    nodeItemFirstLevel = nodeItemFirstLevel.Parent;
                }
            }
            //Clean Up
            if (pen != null)
                pen.Dispose();
            if (gs != null)
                graphics.Restore(gs);
        }
        /// <summary>
        /// Prints the leading column cell of one row, PreColumnWidth wide at the left of rcLine. It
        /// draws the background, then an arrow or picture for the current item or the row number,
        /// then a border whose rectangle grows so it meets neighbouring borders.
        /// </summary>
        private void PrintPreColumn(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
        {
            byte nBorder = BorderSize(PreColumnBorder);
            // The fill is drawn one pixel narrower and the width is then restored, so the border
            // drawn at the end covers the full PreColumnWidth.
            rcLine.Width = PreColumnWidth;
            rcLine.Width -= 1;
            ZalvevikControlPaint.DrawBackground(GP, rcLine, PreColumnBackColor,
                        PreColumnBackColorTo, PreColumnFillType);
            rcLine.Width += 1;
           
            switch (PreColumnType)
            {
                case enumPreColumnType.Arrow:
                    // Arrow and Picture mark only the item equal to m_currNodeItem. Other rows get
                    // just the background and border.
                    if (m_currNodeItem == objItem)
                        ZalvevikControlPaint.DrawArrow(GP, enumArrowType.Solid,
                            enumArrowDirection.Right, PreColumnForeColor, false,
                            rcLine);
                    break;
                case enumPreColumnType.Number0:
                    // Number0 prints nLine as is and Number1 prints nLine + 1, so the row at
                    // position 2 shows 2 or 3. The text rectangle is shifted up and left by the
                    // border size for the draw and shifted back afterwards, so the border code
                    // below sees the original position.
                    rcLine.Offset(-nBorder, -nBorder);
                    ZalvevikControlPaint.DrawForeGround(GP, nLine.ToString(),
                              Font, PreColumnForeColor,
                              ContentAlignment.MiddleCenter,
                              StringFormat.GenericDefault, rcLine);
                    rcLine.Offset(nBorder, nBorder);
                    break;
                case enumPreColumnType.Number1:
                    rcLine.Offset(-nBorder, -nBorder);
                    ZalvevikControlPaint.DrawForeGround(GP, (++nLine).ToString(), 
                              Font, PreColumnForeColor,
                              ContentAlignment.MiddleCenter ,
                              StringFormat.GenericDefault, rcLine);
                    rcLine.Offset(nBorder, nBorder);
                    break;
                case enumPreColumnType.Picture:
                    if (m_currNodeItem == objItem && PreColumnPicture != null)
                        PaintImageInRect(GP, rcLine, PreColumnPicture,
                               ContentAlignment.MiddleCenter, Point.Empty);
                    break;
            }
            // Growing the cell one pixel upward makes its top border overlap the border above it.
            // Which border setting is checked depends on whether a header is displayed, then a
            // title, otherwise the control border.
            if (DisplayHeader)
            {
                if (m_topNodeItem == objItem && HeaderBorder ==
                    enumBorderType.Regular || HeaderBorder ==
                    enumBorderType.RoundedEdge)
                {
                    if (PreColumnBorder == enumBorderType.Regular ||
                        PreColumnBorder == enumBorderType.RoundedEdge)
                    { 
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
                }
                else if (m_topNodeItem !=  objItem)
                    if (PreColumnBorder == enumBorderType.Regular ||
                        PreColumnBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
            }
            else if (DisplayTitle)
            {
                if (m_topNodeItem == objItem && TitleBorder == enumBorderType.Regular
                    || TitleBorder == enumBorderType.RoundedEdge)
                {
                    if (PreColumnBorder == enumBorderType.Regular ||
                        PreColumnBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
                }
                else if (m_topNodeItem != objItem)
                    if (PreColumnBorder == enumBorderType.Regular ||
                        PreColumnBorder == enumBorderType.RoundedEdge)
                    {
                        rcLine.Y -= 1;
                        rcLine.Height += 1;
                    }
            }
            else if (m_enumBorderType == enumBorderType.Regular ||
                m_enumBorderType == enumBorderType.RoundedEdge)
            {
                if (PreColumnBorder == enumBorderType.Regular ||
                    PreColumnBorder == enumBorderType.RoundedEdge)
                {
                    rcLine.Y -= 1;
                    rcLine.Height += 1;
                }
            }
            // When both the control border and the leading column border are Regular or
            // RoundedEdge, the cell also grows one pixel left so it sits on the control's own
            // border line.
            if (m_enumBorderType == enumBorderType.Regular ||
                m_enumBorderType == enumBorderType.RoundedEdge)
            {
                if (PreColumnBorder == enumBorderType.Regular ||
                    PreColumnBorder == enumBorderType.RoundedEdge)
                {
                    rcLine.X -= 1;
                    rcLine.Width += 1;
                }
            }
            ZalvevikControlPaint.DrawBorder(GP, PreColumnBorder,
                        m_clrBorderColor, rcLine);
        }
        /// <summary>
        /// Prints the row's own text. It indents by level, draws or reserves the plus/minus glyph,
        /// and draws the item image and then the text, all in a rectangle that starts after the
        /// glyph and usually also serves as the clip. The parameter nLine is not read here.
        /// </summary>
        private void PrintText(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
        {
            int nImageIndex = -1;
            int nLevel = 0;
            Rectangle rcOrg = rcLine;
            Rectangle rect = rcLine;
            Font font = null;
            Color clr = Color.Empty;
            // StringFormat.GenericDefault is shared by the whole process, so this row changes the
            // flags of its own copy, disposed once the text is drawn.
            StringFormat sFormat = new StringFormat(StringFormat.GenericDefault);
            ContentAlignment textAlign = ContentAlignment.MiddleLeft;
            // The graphics state is saved before any SetClip, so the Restore at the end removes
            // whatever clip the branches set.
            GraphicsState gsClip = GP.Save();
            // With HotkeyPrefix None, an ampersand in item text prints literally.
            sFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None;
            nLevel = GetLevel(objItem, 0);
            if (ListType == enumListType.Tree)
            {
                // Tree level 0: a node with children gets its glyph at the left edge. A leaf keeps
                // the full line, with no glyph space and no clip.
                if (nLevel == 0)
                {
                    if (objItem.Nodes.Count > 0)
                    {
                        PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter,
                                                             ref rcLine);
                        rcOrg = rcLine;
                        // The text area starts m_nBuff pixels to the right of where the plus/minus
                        // step left rcLine.
                        rcOrg.Offset(m_nBuff, 0);
                        rcOrg.Width -= m_nBuff;
                        GP.SetClip(rcOrg);
                    }
                 }
                else
                {
                    if (objItem.Nodes.Count > 0)
                    {
                        // Deeper tree nodes with children indent 14 pixels per level. A leaf
                        // indents one level less, then OffsetPlusMinus adjusts rcLine for the
                        // parent. At level 2, for example, a parent shifts 28 pixels and a leaf 14
                        // pixels before that adjustment.
                        rcLine.Offset(nLevel * 14, 0);
                        rcLine.Width -= nLevel * 14;
                        PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter,
                             ref rcLine);
                        rcOrg = rcLine;
                        rcOrg.Offset(m_nBuff, 0);
                        rcOrg.Width -= m_nBuff;
                    }
                    else
                    {
                        rcLine.Offset((nLevel - 1) * 14, 0);
                        rcLine.Width -= (nLevel - 1) * 14;
                        OffsetPlusMinus(objItem.Parent, ContentAlignment.MiddleCenter,
                             ref rcLine);
                        rcOrg = rcLine;
                        rcOrg.Offset(m_nBuff, 0);
                        rcOrg.Width -= m_nBuff;
                    }
                    GP.SetClip(rcOrg);
                }
            }
            else
            {
                // Outline indents every node by level times 14, and uses the item itself for the
                // glyph or its offset.
                rcLine.Offset(nLevel * 14, 0);
                rcLine.Width -= nLevel * 14;
                if (objItem.Nodes.Count > 0)
                {
                    PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter,
                             ref rcLine);
                }
                else
                {
                    OffsetPlusMinus(objItem,ContentAlignment.MiddleCenter,
                             ref rcLine);
                }
                rcOrg = rcLine;
                rcOrg.Offset(m_nBuff, 0);
                rcOrg.Width -= m_nBuff;
                GP.SetClip(rcOrg);
            }
            if (ImageList != null)
            {
                // An image is used only when an ImageList exists and the item's index lies within
                // it; any other index means no image.
                if (objItem.ImageIndex >= 0 && objItem.ImageIndex < ImageList.Images.Count)
                    nImageIndex = objItem.ImageIndex;
                else
                    nImageIndex = -1;
            }
            else
                nImageIndex = -1;
            if (nImageIndex >= 0)
            {
                rect = rcOrg;
                PaintImageInRect(GP, rect, ImageList.Images[nImageIndex],
                        objItem.ImageAlign, objItem.ImageOffset);
                // A left-aligned image moves the text start right by ImageOffset.X plus the image
                // width plus 1, so a 16 pixel image with offset X 2 moves it 19 pixels. A
                // right-aligned image narrows the text by width plus 1, then widens it by
                // ImageOffset.X. Centre alignments leave the text area unchanged.
                switch (objItem.ImageAlign)
                {
                    case ContentAlignment.TopLeft:
                    case ContentAlignment.MiddleLeft:
                    case ContentAlignment.BottomLeft:
                        rcOrg.Offset(objItem.ImageOffset.X + ImageList.Images[nImageIndex].Width + 1, 0);
                        rcOrg.Width -= objItem.ImageOffset.X + ImageList.Images[nImageIndex].Width + 1;
                        break;
                    case ContentAlignment.TopRight:
                    case ContentAlignment.MiddleRight:
                    case ContentAlignment.BottomRight:
                        rcOrg.Width -= ImageList.Images[nImageIndex].Width + 1;
                        rcOrg.Width += objItem.ImageOffset.X;
                        break;
                }
            }
            textAlign = ContentAlignment.MiddleLeft;
            sFormat.FormatFlags |= StringFormatFlags.NoWrap;
            sFormat.Trimming = StringTrimming.EllipsisCharacter;
            // When PrintPageControl is false every row uses PrintItemForeColor. When it is true,
            // the item's ForeColor is used if set, otherwise the control's ForeColor. The font
            // likewise falls back to the control font.
            if (!PrintPageControl)
                clr = PrintItemForeColor;
            else if (objItem.ForeColor != Color.Empty)
                clr = objItem.ForeColor;
            else
                clr = ForeColor;
            font = objItem.Font != null ? objItem.Font : Font;
            ZalvevikControlPaint.DrawText(GP, objItem.Text, font, clr, rcOrg, textAlign, sFormat);
            sFormat.Dispose();
            GP.Restore(gsClip);
        }
        /// <summary>
        /// Prints the title band, TitleHeight tall, at the top of rect: background, optional image,
        /// text inside a padded frame, then the border.
        /// </summary>
        private void PrintTitle(Graphics graphics, Rectangle rect)
        {
            Rectangle textRect = rect;
            Rectangle rectFrame = rect;
            int nBorder = 0;
            StringFormat format = new StringFormat(StringFormat.GenericDefault);
            textRect.Height = TitleHeight;
            // With PrintPageControl true the title's own colours and fill type are used. Otherwise
            // PrintTitleBackColor is applied as a solid fill with no gradient colours.
            PaintCtrlBack(graphics, textRect, PrintPageControl ? TitleBackColor : PrintTitleBackColor,
                PrintPageControl ? TitleBackColorMiddle : Color.Empty, PrintPageControl ? TitleBackColorTo : Color.Empty,
                PrintPageControl ? TitleFillType : enumFillType.Solid);
            rectFrame = textRect;
            nBorder = BorderSize(TitleBorder);
            rectFrame.Inflate(-nBorder, -nBorder);
            if (TitleImage != null)
            {
                // The image area sits one more pixel inside the border. Afterwards the text frame
                // gives up the image width on the aligned side; centre alignments keep the full
                // frame.
                rectFrame.Inflate(-1, -1);
                PaintImageInRect(graphics, rectFrame, TitleImage, TitleImageAlign, Point.Empty);
                switch (TitleImageAlign)
                {
                    case ContentAlignment.TopLeft:
                    case ContentAlignment.MiddleLeft:
                    case ContentAlignment.BottomLeft:
                        rectFrame.Offset(TitleImage.Width, 0);
                        rectFrame.Width -= TitleImage.Width;
                        break;
                    case ContentAlignment.TopRight:
                    case ContentAlignment.MiddleRight:
                    case ContentAlignment.BottomRight:
                        rectFrame.Width -= TitleImage.Width;
                        break;
                }
            }
            if (TitleText.Length > 0)
            {
                // Text padding is 3 pixels on each side plus TitleTextOffset. With offset X 0 the
                // frame shrinks 3 pixels at each edge. With offset X 4 the left edge moves 7 right
                // and the width drops by 2, so the right edge moves 5 right.
                rectFrame.X += TitleTextOffset.X + 3;
                rectFrame.Width += TitleTextOffset.X - 6;
                rectFrame.Y += TitleTextOffset.Y + 3;
                rectFrame.Height += TitleTextOffset.Y - 6;
                format.Trimming = StringTrimming.EllipsisCharacter;
                ZalvevikControlPaint.DrawForeGround(graphics, TitleText, TitleFont, PrintPageControl ? TitleForeColor : PrintTitleForeColor,
                    TitleAlign, format, rectFrame);
            }
            format.Dispose();
            if (m_enumBorderType == enumBorderType.Regular ||
                m_enumBorderType == enumBorderType.RoundedEdge)
            {
                if (TitleBorder == enumBorderType.Regular ||
                    TitleBorder == enumBorderType.RoundedEdge)
                {
                    // When both the control border and the title border are Regular or
                    // RoundedEdge, the border rectangle grows one pixel up, one pixel left and two
                    // pixels wider so it overlaps the control's border.
                    textRect.Y -= 1;
                    textRect.X -= 1;
                    textRect.Height += 1;
                    textRect.Width += 2;
                }
            }
            PaintCtrlBorder(graphics, textRect, TitleBorder, m_clrBorderColor);
        }
        /// <summary>
        /// Prints the header text and image of column nCount inside rect. It insets for the header
        /// border, reserves the sort arrow, lays text and image out by HeaderTextImageRelation, and
        /// draws both with their offsets.
        /// </summary>
        private void PrintHeaderText(Graphics graphics,Rectangle rect, int nCount)
        {
            int nImageIndex = -1;
            int nBorder = BorderSize(HeaderBorder);
            Size sizeImage = Size.Empty;
            Size sizeText = Size.Empty;
            Size sizeAvailable = Size.Empty;
            System.Drawing.Image image = null;
            Color clrText = Color.Empty;
            String sText = String.Empty;
            Rectangle rectImage = rect;
            Rectangle rectText = rect;
            StringFormat sFormat = new StringFormat(StringFormat.GenericDefault);
            ContentAlignment textAlign = ContentAlignment.MiddleCenter;
            ContentAlignment imageAlign = ContentAlignment.MiddleCenter;
            // Borders thinner than 2 pixels, and Lowered borders, get one extra pixel of inset, so
            // a 1 pixel border insets by 2. Other borders inset by exactly their size.
            if (nBorder < 2)
            {
                rect.Inflate(-(nBorder + 1), -(nBorder + 1));
            }
            else if (HeaderBorder == enumBorderType.Lowered)
            {
                rect.Inflate(-(nBorder + 1), -(nBorder + 1));
            }
            else
            {
                rect.Inflate(-nBorder, -nBorder);
            }
            // The arrow appears only on the current sort column, when arrows and sorting are on
            // and the column is sortable. PaintHeaderArrow takes rect by ref, so the space left
            // for text and image comes back reduced.
            if (SortArrows && Columns[nCount].Sortable && Sorted && nCount == SortColumn)
            {
                PaintHeaderArrow(graphics, ref rect, nCount);
            }
            if (nCount >= 0 && nCount < Columns.Count)
            {
                nImageIndex = Columns[nCount].ImageIndex;
                sText = Columns[nCount].Text;
                // ConvertAlignment combines each column alignment with HeaderAlign.
                textAlign = ConvertAlignment(Columns[nCount].TextAlign, HeaderAlign);
                imageAlign = ConvertAlignment(Columns[nCount].ImageAlign, HeaderAlign);
            }
            // Without a valid image, sizeImage stays empty and takes no space in the layout.
            if (nImageIndex > -1 && ImageList != null && nImageIndex >= 0 && nImageIndex < ImageList.Images.Count)
            {
                sizeImage = ImageList.Images[nImageIndex].Size;
                image = ImageList.Images[nImageIndex];
            }
            sizeAvailable = rect.Size;
            // ImageAboveText and TextAboveImage stack the two vertically, so the image height
            // comes off the text space. Side-by-side relations and Overlay take off the image
            // width instead.
            if ((HeaderTextImageRelation & (TextImageRelation.ImageAboveText | TextImageRelation.TextAboveImage)) != 0)
            {
                sizeAvailable.Height -= sizeImage.Height;
            }
            else
            {
                sizeAvailable.Width -= sizeImage.Width;
            }
            if (!String.IsNullOrEmpty(sText))
            {
                // Text is measured with HeaderFont against the remaining space. Empty text keeps
                // sizeText empty.
                sizeText = TextRenderer.MeasureText(sText, HeaderFont, sizeAvailable);
            }
            LayoutTextAndImage(rect, sizeText, textAlign, sizeImage, imageAlign,
                 HeaderTextImageRelation, out rectText, out rectImage);
            if (image != null)
            {
                // The header image and text offsets are applied after layout, shifting each drawn
                // rectangle.
                Point formOffset = HeaderImageOffset;
                rectImage.Offset(formOffset.X, HeaderImageOffset.Y);
                graphics.DrawImage(image, rectImage.X, rectImage.Y, rectImage.Width, rectImage.Height);
            }
            if (sText.Length > 0)
            {
                Point formOffset = HeaderTextOffset;
                rectText.Offset(formOffset.X, HeaderTextOffset.Y);
                // Colour choice mirrors PrintText: the column ForeColor, falling back to
                // HeaderForeColor, when PrintPageControl is true, otherwise PrintHeaderForeColor.
                if (PrintPageControl)
                {
                    clrText = Columns[nCount].ForeColor != Color.Empty ? Columns[nCount].ForeColor : HeaderForeColor;
                }
                else
                {
                    clrText = PrintHeaderForeColor;
                }
                sFormat.FormatFlags |= StringFormatFlags.NoWrap;
                sFormat.Trimming = StringTrimming.EllipsisCharacter;
                ZalvevikControlPaint.DrawText(graphics, sText, HeaderFont, clrText, rectText, textAlign, sFormat);
            }
            sFormat.Dispose();
        }
        #endregion
    }
}
