/*
 * Paints the rows of a list or tree control and the connector lines between them. PaintItems walks
 * the visible nodes from m_topNodeItem, sizes each row with LineItemHeight and hands it to
 * PaintItem. When LineType is set, it also records each row's rectangle in m_mapNodeToRect and
 * m_arrNodeKeys, which PaintNodeLines then reads to draw tree lines, so those collections must be
 * filled before it runs. PaintItem layers background, content, body text, border, lead column,
 * grid line and focus frame in that fixed order, so each later layer draws over the earlier ones.
 * PaintPreColumn draws the lead column, and PaintPlusMinus draws an expand box and narrows the
 * caller's rectangle by reference.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Design;
using System.Collections;
using System.Windows.Forms;
using System.Security;

using Zalvevik.Drawing;
using Zalvevik.WinControl;



namespace Zalvevik.WinControl
{
	public partial class ZalvevikListControl : zalvevikControl
    {
		#region Class Painting Methods

		/// <summary>
		/// Draws one row in rcLine; nLine is the row's running index, counted from m_nVertValue,
		/// and nXScroll is the horizontal scroll offset passed through to content painting. rcItem
		/// keeps the untouched row rectangle so each stage after the content starts again from the
		/// full row.
		/// </summary>
		private void PaintItem(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine, int nXScroll)
		{
			// nW is the width reserved for the lead column; it stays zero when PreColumnType is
			// None, so the shifts below do nothing.
			int		nW = 0;
			// Starts at -1 and is always overwritten before the grid pen is built.
			int		nWidth = -1;
			Rectangle rcItem = rcLine;
			Color clrLineColor = Color.Empty;

			// The background goes first so every later stage paints on top of it.
			PaintItemBack(GP, objItem, rcLine, nLine);

			if (PreColumnType != enumPreColumnType.None)
			{
				nW = PreColumnWidth;
			}

			// A row with a visible body is split into a head and a body of HeightOffset pixels,
			// unless the row is at MIN_LINEHEIGHT; for example, a 40-pixel row with HeightOffset
			// 22 gets an 18-pixel head and a 22-pixel body.
			if (objItem.BodyVisible && objItem.HeightOffset > 0)
			{
				if (LineItemHeight(GP, objItem) != MIN_LINEHEIGHT)
				{
					rcLine.Height -= objItem.HeightOffset;
				}
			}
			else
			{
				// With no item border, a per-item grid line wider than one pixel is kept out of
				// the content area by shortening the row by its width.
				if (HorzGridLines && ItemBorder == enumBorderType.None && objItem.HorzGridColor != Color.Empty && objItem.HorzGridWidth > 1)
				{
					rcLine.Height -= objItem.HorzGridWidth;
				}
			}

			// Column cells get the rectangle without the lead-column shift, while header and plain
			// text rows are moved right past the lead column.
			if (DisplayHeader && Columns.Count > 0 && !objItem.Header)
			{
				PaintCells(GP, objItem, rcLine, nXScroll);
			}
			else
			{
				if (objItem.Header)
				{
					rcLine.Offset(nW, 0);
					rcLine.Width -= nW;

					PaintItemHeaderText(GP, objItem, rcLine, nXScroll);
				}
				else
				{
					rcLine.Offset(nW, 0);
					rcLine.Width -= nW;
					
					PaintText(GP, objItem, rcLine, nXScroll);
				}
			}
				
			// rcLine.Height is the head height here, so offsetting by it places the body rectangle
			// directly under the head.
			if (objItem.BodyVisible && objItem.HeightOffset > 0)
			{
				if (LineItemHeight(GP, objItem) != MIN_LINEHEIGHT)
				{
					rcLine.Offset(0, rcLine.Height);
					rcLine.Height = objItem.HeightOffset;
					PaintItemBodyText(GP, objItem, rcLine, nLine, nXScroll);
				}
			}

			// The border rectangle is rebuilt from rcItem because rcLine was shortened and moved
			// above.
			if (ItemBorder != enumBorderType.None)
			{
				rcLine = rcItem;
				rcLine.Offset(nW, 0);
				rcLine.Width -= nW;
					
				// Each Y-- and Height++ pair pulls the row's top edge up one pixel so it lies on
				// the bottom edge of the header, title, control border or previous row above it,
				// giving a single shared line instead of two. The top row does this only when the
				// header border is Regular or RoundedEdge; other rows do it whenever the item
				// border is.
				if (DisplayHeader)
				{
					if (m_topNodeItem == objItem && (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge))
					{
						if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
						{
							rcLine.Y --;
							rcLine.Height ++;
						}
					}
					else
					{
						if (m_topNodeItem != objItem && (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge))
						{
							rcLine.Y --;
							rcLine.Height ++;
						}
					}
				}
				else
				{
					if (DisplayTitle)
					{
						if (m_topNodeItem == objItem && (TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge))
						{
							if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
							{
								rcLine.Y --;
								rcLine.Height ++;
							}
						}
						else
						{
							if (m_topNodeItem != objItem && (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge))
							{
								rcLine.Y --;
								rcLine.Height ++;
							}
						}
					}
					else
					{
						// With neither header nor title, every row overlaps upward when both the
						// control border and the item border are line styles.
						if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
						{
							if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
							{
								rcLine.Y --;
								rcLine.Height ++;
							}
						}
					}
				}
				

				// With a bordered lead column, the row border moves one pixel left to share the
				// lead column's right edge, and it widens by one to meet the control's right
				// border.
				if (PreColumnType != enumPreColumnType.None)
				{
					if (PreColumnBorder == enumBorderType.Regular || PreColumnBorder == enumBorderType.RoundedEdge)
					{
						if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
						{
							rcLine.X --;
							rcLine.Width ++;
						}
					}

					if ((m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge) && (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge))
					{
						rcLine.Width++;
					}
				}
				else
				{
					// Without a lead column, X-- and Width += 2 let the row border lie on both the
					// left and the right control border lines.
					if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
					{
						if (ItemBorder == enumBorderType.Regular || ItemBorder == enumBorderType.RoundedEdge)
						{
							rcLine.X --;
							rcLine.Width += 2;
						}
					}
				}

				ZalvevikControlPaint.DrawBorder(GP, ItemBorder, m_clrBorderColor, rcLine);
			}

			// The lead column is painted after the item border, so its own border wins on the
			// shared edge.
			if (PreColumnType != enumPreColumnType.None)
			{
				rcLine = rcItem;
				PaintPreColumn(GP, objItem, rcLine, nLine);
			}

			// Grid lines are drawn only when rows have no border. The item's color and width
			// override the control's when set, and Math.Max keeps the pen at least one pixel wide
			// even when both widths are zero or negative.
			if (HorzGridLines && ItemBorder == enumBorderType.None)
			{
				rcLine = rcItem;
				rcLine.Offset(nW, 0);
				rcLine.Width -= nW;

				if (objItem.HorzGridColor != Color.Empty)
				{
					clrLineColor = objItem.HorzGridColor;
				}
				else
				{
					clrLineColor = HorzGridColor;
				}

				if (objItem.HorzGridWidth > 0)
				{
					nWidth = objItem.HorzGridWidth;
				}
				else
				{
					nWidth = HorzGridWidth;
				}

				using (Pen pen = new Pen(clrLineColor, Math.Max(1, nWidth)))
				{
					// The line sits on Bottom - 1, the last pixel row inside the row; for a row at
					// y 0 with height 20 it is drawn at y 19.
					GP.DrawLine(pen, rcLine.Left, rcLine.Bottom - 1, rcLine.Right - 1, rcLine.Bottom - 1);
				}
			}

			// The focus frame is drawn only on the current node, only while the control has focus
			// and only when FocusColor is set.
			if (m_currNodeItem == objItem && FocusColor != Color.Empty && Focused)
			{
				rcLine = rcItem;
				rcLine.Offset(nW, 0);
				rcLine.Width -= nW;

				// A SelectedBorder that is neither None nor the enum default is drawn with the
				// same one-pixel overlap rules as the item border.
				if (SelectedBorder != enumBorderType.None && SelectedBorder != default(enumBorderType))
				{
					if (DisplayHeader)
					{
						if (m_topNodeItem == objItem && (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge))
						{
							if (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge)
							{
								rcLine.Y --;
								rcLine.Height ++;
							}
						}
						else
						{
							if (m_topNodeItem != objItem && (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge))
							{
								rcLine.Y --;
								rcLine.Height ++;
							}
						}
					}
					else
					{
						if (DisplayTitle)
						{
							if (m_topNodeItem == objItem && (TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge))
							{
								if (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge)
								{
									rcLine.Y --;
									rcLine.Height ++;
								}
							}
							else
							{
								if (m_topNodeItem != objItem && (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge))
								{
									rcLine.Y --;
									rcLine.Height ++;
								}
							}
						}
						else
						{
							if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
							{
								if (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge)
								{
									rcLine.Y --;
									rcLine.Height ++;
								}
							}
						}
					}
				
					if (PreColumnType != enumPreColumnType.None)
					{
						if (PreColumnBorder == enumBorderType.Regular || PreColumnBorder == enumBorderType.RoundedEdge)
						{
							if (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge)
							{
								rcLine.X --;
								rcLine.Width ++;
							}
						}
						if ((m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge) && 
							(SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge))
						{
							rcLine.Width++;
						}
					}
					else
					{
						if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
						{
							if (SelectedBorder == enumBorderType.Regular || SelectedBorder == enumBorderType.RoundedEdge)
							{
								rcLine.X --;
								rcLine.Width += 2;
							}
						}
					}
					ZalvevikControlPaint.DrawBorder(GP, SelectedBorder, SelectedBorderColor, rcLine);
				}
				else
				{
					// Otherwise a dotted frame is drawn. DrawRectangle covers Width+1 by Height+1
					// pixels, so the width drops by one, and the height drops by two when grid
					// lines are on. For a 20-pixel row this spans y 0 to 18 and leaves y 19 for
					// the grid line.
					rcLine = rcItem;
					rcLine.Offset(nW, 0);
					rcLine.Width -= nW;
					
					rcLine.Width --;
					rcLine.Height -= HorzGridLines ? 2 : 1;

					using (Pen pen = new Pen(FocusColor))
					{
						pen.DashStyle = DashStyle.Dot;
						GP.DrawRectangle(pen, rcLine);
					}
				}
			}
		}

		/// <summary>
		/// Paints every row that fits into rcList, starting at m_topNodeItem. The loop runs while
		/// the painted height is at most rcList.Height, so a partly visible last row is still
		/// painted.
		/// </summary>
		private void PaintItems(Graphics GP, Rectangle rcList, NodeItemCollection objNodes, int nXScroll)
		{
			int		nH = 0;
			int		nLineHeight = 0;
			int		nIdx = 0;
			Rectangle	rcLine = rcList;
			zalvevikNodeItem objItem = null;

			// The column background is painted once before the rows so the cells draw over it.
			if (DisplayHeader && Columns.Count > 0)
			{
				PaintColumnBack(GP, rcList, nXScroll);
			}

			objItem = m_topNodeItem;
			// Row numbering starts at the vertical scroll value, so the lead-column numbers follow
			// the scroll position rather than restarting at each paint.
			nIdx = m_nVertValue;

			// Both collections are cleared on every paint, so they hold only rows painted this
			// time; PaintNodeLines treats any node missing from the map as scrolled out of view.
			if (LineType != enumLineType.None)
			{
				m_mapNodeToRect.Clear();
				m_arrNodeKeys.Clear();
			}

			while (nH <= rcList.Height && objItem != null)
			{
				nLineHeight = LineItemHeight(GP, objItem);

				rcLine.Height = nLineHeight;

				PaintItem(GP, objItem, rcLine, nIdx, nXScroll);

				if (LineType != enumLineType.None)
				{
					m_mapNodeToRect.Add(objItem, rcLine);
					m_arrNodeKeys.Add(new zalvevikNodeItemInfo(objItem, false));
				}
				rcLine.Offset(0, nLineHeight);

				nH += nLineHeight;
				objItem = objItem.NextVisibleNode();
				nIdx++;
			}

			if (LineType != enumLineType.None)
			{
				PaintNodeLines(GP, m_arrNodeKeys, m_mapNodeToRect, rcList);
			}
		}


		/// <summary>
		/// Draws tree connector lines from the row rectangles recorded by PaintItems. In Explorer
		/// mode, lines link only nodes that have children. In the other mode, every node gets a
		/// horizontal stub, and vertical lines join siblings. Lines whose other end is out of view
		/// are stretched to the top or bottom of rcList.
		/// </summary>
		private void PaintNodeLines(Graphics graphics, ArrayList arrayKeys, Hashtable mapNodeToRect, Rectangle rcList)
		{
			zalvevikNodeItem nodeTop = null;
			zalvevikNodeItem nodeNext = null;
			zalvevikNodeItem nodeCurrent = null;
			zalvevikNodeItem nodeBottom = null;

			GraphicsState gs = null;

			Rectangle rcFirst = Rectangle.Empty;
			Rectangle rcCurrent = Rectangle.Empty;
			Rectangle rcNext = Rectangle.Empty;

			zalvevikNodeItemInfo nodeInfo;

			Point sp = Point.Empty;
			Point ep = Point.Empty;

			bool firstVisited = false;
			bool visited = false;

			int i = 0;
			int j = 0;
			int m = 0;
			int currentLevel = 0;

			int treeLevel = -1;
			int minLevel = int.MaxValue;
			int prevTreeLevel = -1;

			Pen pen = null;

			// Nothing is drawn for an empty map; the arrayKeys[0] lookups below depend on at least
			// one row being present.
			if (mapNodeToRect.Count != 0)
			{
				pen = new Pen(LineColor);
        
				if (LineType == enumLineType.Dotted)
				{
					pen.DashStyle = DashStyle.Dot;
				}
      
 				// With columns shown, drawing is clipped to the first row's column-0 cell
 				// stretched to the full list height, so lines stay in that column; the saved state
 				// is restored at the end.
 				if (DisplayHeader && Columns.Count > 0)
				{
					rcNext = GetCellRect(((zalvevikNodeItemInfo)arrayKeys[0]).m_objKey, rcList, m_nHorzValue, 0);
					rcNext.Height = rcList.Height;
					gs = graphics.Save();
					graphics.SetClip(rcNext);
				}

				if (ListType == enumListType.Explorer)
				{
					while (i < arrayKeys.Count)
					{
						nodeCurrent = ((zalvevikNodeItemInfo)arrayKeys[i]).m_objKey;

						// currentLevel is the node's depth, which positions its lines horizontally
						// through the Get*Point helpers.
						currentLevel = GetLevel(nodeCurrent, 0);

						// firstVisited resets whenever the depth changes from one row to the next,
						// so the "sibling above is out of view" check runs once per run of rows at
						// the same depth.
						if (prevTreeLevel != currentLevel)
						{
							prevTreeLevel = currentLevel;
							firstVisited = false;
						}

						// nodeTop ends as the shallowest visible node; its ancestors are handled
						// after the loop.
						if (currentLevel < minLevel)
						{
							minLevel = currentLevel;
							nodeTop = nodeCurrent;
						}
						
						if (nodeCurrent.Nodes.Count > 0)
						{
							rcCurrent = (Rectangle)mapNodeToRect[nodeCurrent];

							sp = GetHorzStartPoint(nodeCurrent, currentLevel, rcCurrent);
							if (LineType == enumLineType.Dotted)
							{
								sp.Offset(1, 0);
							}
							ep = GetHorzEndPoint(nodeCurrent, currentLevel, rcCurrent);

							graphics.DrawLine(pen, sp, ep);
						}

						// If the previous sibling is scrolled out of view above, a vertical line
						// is drawn from the list's top edge down to this node.
						if (!firstVisited)
						{
							nodeBottom = nodeCurrent.PrevNode;

							if (nodeBottom != null && !mapNodeToRect.ContainsKey(nodeBottom) && nodeCurrent.Nodes.Count > 0 && nodeBottom.Nodes.Count > 0)
							{
								rcNext = (Rectangle)mapNodeToRect[nodeCurrent];

								ep = GetVertEndPoint(nodeCurrent, currentLevel, rcNext);
								sp = GetVertStartPoint(nodeBottom, currentLevel, rcNext);
								sp.Y = rcList.Top;

								graphics.DrawLine(pen, sp, ep);
							}
							firstVisited = true;
						}

						// The first child gets a line dropping from its parent's row bottom, or
						// from the list's top edge when the parent is scrolled out of view.
						if (nodeCurrent.Parent != null && nodeCurrent.Parent.FirstNode == nodeCurrent && nodeCurrent.Parent.Nodes.Count > 0 && nodeCurrent.Nodes.Count > 0)
						{
							if (mapNodeToRect.ContainsKey(nodeCurrent.Parent))
							{
								rcFirst = (Rectangle)mapNodeToRect[nodeCurrent.Parent];
								rcNext = (Rectangle)mapNodeToRect[nodeCurrent];

								ep = GetVertEndPoint(nodeCurrent, currentLevel, rcNext);
								sp = new Point(ep.X, rcFirst.Bottom - 1);
							}
							else
							{
								rcNext = (Rectangle)mapNodeToRect[nodeCurrent];

								ep = GetVertEndPoint(nodeCurrent, currentLevel, rcNext);
								sp = new Point(ep.X, rcList.Y);
							}

							graphics.DrawLine(pen, sp, ep);
						}

						// Finds the next visible sibling: a later row with the same parent, or
						// another root when both are roots.
						j = i + 1;

						while (j < arrayKeys.Count)
						{
							nodeInfo = (zalvevikNodeItemInfo)arrayKeys[j];

							if ((nodeCurrent.Parent == null && nodeInfo.m_objKey.Parent == null) || nodeCurrent.Parent == nodeInfo.m_objKey.Parent)
							{
								nodeNext = ((zalvevikNodeItemInfo)arrayKeys[j]).m_objKey;
								break;
							}
							j++;
						}

						// nodeCurrent and nodeNext are cleared at the end of every pass so a
						// sibling found for one row is never reused by the next.
						if (nodeNext != null)
						{
							if (nodeCurrent.Nodes.Count > 0 && nodeNext.Nodes.Count > 0)
							{
								rcCurrent = (Rectangle)mapNodeToRect[nodeCurrent];
								rcNext = (Rectangle)mapNodeToRect[nodeNext];

								sp = GetVertStartPoint(nodeCurrent, currentLevel, rcCurrent);								
								ep = GetVertEndPoint(nodeNext, currentLevel, rcNext);

								graphics.DrawLine(pen, sp, ep);
							}
							nodeCurrent = null;
							nodeNext = null;
						}
						else
						{
							// No later sibling is visible, but one exists, so it lies below the
							// view and the line runs to the list's bottom edge.
							nodeBottom = nodeCurrent.NextNode;
							if (nodeBottom != null && nodeCurrent.Nodes.Count > 0 && nodeBottom.Nodes.Count > 0)
							{
								rcCurrent = (Rectangle)mapNodeToRect[nodeCurrent];

								sp = GetVertStartPoint(nodeCurrent, currentLevel, rcCurrent);
								ep = GetVertEndPoint(nodeBottom, currentLevel, rcCurrent);
								ep.Y = rcList.Bottom;
								
								graphics.DrawLine(pen, sp, ep);
							}
							nodeCurrent = null;
							nodeNext = null;
						}
						i = i + 1;
					}

					// Each ancestor of the shallowest node that has a following sibling gets a
					// full-height vertical line at its depth, because that line passes through the
					// visible rows. The loop walks the depth from minLevel - 1 down to 0.
					minLevel--;

					while (minLevel >= 0)
					{
						if (nodeTop.Parent != null)
						{
							nodeBottom = nodeTop.Parent.NextNode;
							if (nodeBottom != null && nodeTop.Parent.Nodes.Count > 0 && nodeBottom.Nodes.Count > 0)
							{
								rcFirst = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[0]).m_objKey];
								sp = GetLevelPoint(nodeTop.Parent, minLevel, rcFirst);
								sp.Y = rcList.Top;

								rcFirst = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[arrayKeys.Count-1]).m_objKey];
								ep = GetLevelPoint(nodeBottom, minLevel, rcFirst);
								ep.Y = rcList.Bottom;

								graphics.DrawLine(pen, sp, ep);
							}
						}
						nodeTop = nodeTop.Parent;
						minLevel--;
					}
				}
				else
				{
					while (i < arrayKeys.Count)
					{
						nodeCurrent = ((zalvevikNodeItemInfo)arrayKeys[i]).m_objKey;
						// m_bVisited marks leaf siblings already covered by an earlier vertical
						// line, so their own sibling search is skipped.
						visited = ((zalvevikNodeItemInfo)arrayKeys[i]).m_bVisited;

						currentLevel = GetLevel(nodeCurrent, 0);

						if (prevTreeLevel != currentLevel)
						{
							prevTreeLevel = currentLevel;
							firstVisited = false;
						}

						if (currentLevel < minLevel)
						{
							minLevel = currentLevel;
							nodeTop = nodeCurrent;
						}
						
						rcCurrent = (Rectangle)mapNodeToRect[nodeCurrent];

						// In this mode every node gets a horizontal stub, whether or not it has
						// children.
						sp = GetHorzStartPoint(nodeCurrent, currentLevel, rcCurrent);
						if (LineType == enumLineType.Dotted)
						{
							sp.Offset(1, 0);
						}
						ep = GetHorzEndPoint(nodeCurrent, currentLevel, rcCurrent);
						graphics.DrawLine(pen, sp, ep);

						if (!firstVisited)
						{
							nodeBottom = nodeCurrent.PrevNode;

							if (nodeBottom != null && !mapNodeToRect.ContainsKey(nodeBottom))
							{
								rcNext = (Rectangle)mapNodeToRect[nodeCurrent];

								ep = GetVertEndPoint(nodeCurrent, currentLevel, rcNext);
								sp = GetVertStartPoint(nodeBottom, currentLevel, rcNext);
								sp.Y = rcList.Top;

								graphics.DrawLine(pen, sp, ep);
							}
							firstVisited = true;
						}

						if (nodeCurrent.Parent != null && nodeCurrent.Parent.FirstNode == nodeCurrent)
						{
							if (mapNodeToRect.ContainsKey(nodeCurrent.Parent))
							{
								rcFirst = (Rectangle)mapNodeToRect[nodeCurrent.Parent];
								rcNext = (Rectangle)mapNodeToRect[nodeCurrent];

								ep = GetVertEndPoint(nodeCurrent, currentLevel, rcNext);
								sp = new Point(ep.X, rcFirst.Bottom - 1);
							}
							else
							{
								rcNext = (Rectangle)mapNodeToRect[nodeCurrent];

								ep = GetVertEndPoint(nodeCurrent, currentLevel, rcNext);
								sp = new Point(ep.X, rcList.Y);
							}

							graphics.DrawLine(pen, sp, ep);
						}

						j = i + 1;

						// After the next sibling is found, the walk continues over the following
						// same-parent rows. Leaf siblings are marked visited and become the new
						// end point; the walk stops at the first sibling with children or at a row
						// with another parent. For siblings A, B, C and D, where only A and D have
						// children, one line runs from A to D, and B and C skip their own search.
						if (!visited)
						{
							while (j < arrayKeys.Count)
							{
								nodeInfo = (zalvevikNodeItemInfo)arrayKeys[j];

								if ((nodeCurrent.Parent == null && nodeInfo.m_objKey.Parent == null) || nodeCurrent.Parent == nodeInfo.m_objKey.Parent)
								{
									nodeNext = nodeInfo.m_objKey;
      
									m = j;
									while (m < arrayKeys.Count)
									{
										nodeInfo = (zalvevikNodeItemInfo)arrayKeys[m];

										if ((nodeCurrent.Parent == null && nodeInfo.m_objKey.Parent != null) || nodeCurrent.Parent != nodeInfo.m_objKey.Parent)
										{
											break;
										}
										if (nodeInfo.m_objKey.Nodes.Count == 0)
										{
											nodeNext = nodeInfo.m_objKey;
											nodeInfo.m_bVisited = true;
											// The changed entry is written back into the list so
											// that later passes see the visited flag.
											arrayKeys[m] = nodeInfo;
										}
										else
										{
											nodeNext = nodeInfo.m_objKey;
											nodeInfo.m_bVisited = false;
											arrayKeys[m] = nodeInfo;
											break;
										}
										m++;
									}
									break;
								}
								j++;
							}
							
							if (nodeNext != null)
							{
								rcCurrent = (Rectangle)mapNodeToRect[nodeCurrent];
								rcNext = (Rectangle)mapNodeToRect[nodeNext];

								sp = GetVertStartPoint(nodeCurrent, currentLevel, rcCurrent);								
								ep = GetVertEndPoint(nodeNext, currentLevel, rcNext);

								graphics.DrawLine(pen, sp, ep);							
							}
							else
							{
								nodeBottom = nodeCurrent.NextNode;
								if (nodeBottom != null)
								{
									rcCurrent = (Rectangle)mapNodeToRect[nodeCurrent];

									sp = GetVertStartPoint(nodeCurrent, currentLevel, rcCurrent);
									ep = GetVertEndPoint(nodeBottom, currentLevel, rcCurrent);
									ep.Y = rcList.Bottom;
								
									graphics.DrawLine(pen, sp, ep);
								}
							}
						}

						nodeCurrent = null;
						nodeNext = null;
						i = i + 1;
					}
					minLevel--;

					while (minLevel >= 0)
					{
						if (nodeTop.Parent != null)
						{
							nodeBottom = nodeTop.Parent.NextNode;
							if (nodeBottom != null)
							{
								rcFirst = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[0]).m_objKey];
								sp = GetLevelPoint(nodeTop.Parent, minLevel, rcFirst);
								sp.Y = rcList.Top;

								rcFirst = (Rectangle)mapNodeToRect[((zalvevikNodeItemInfo)arrayKeys[arrayKeys.Count-1]).m_objKey];
								ep = GetLevelPoint(nodeBottom, minLevel, rcFirst);
								ep.Y = rcList.Bottom;

								graphics.DrawLine(pen, sp, ep);
							}
						}
						nodeTop = nodeTop.Parent;
						minLevel--;
					}
				}
			}

			if (pen != null)
			{
				pen.Dispose();
			}
			if (gs != null)
			{
				graphics.Restore(gs);
			}
		}

		/// <summary>
		/// Draws the lead column for one row in the first PreColumnWidth pixels of rcLine. rcBorder
		/// keeps that area before the overlap tweaks, for the selection frame.
		/// </summary>
		private void PaintPreColumn(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine, int nLine)
		{
			enumBorderType brdBorder = PreColumnBorder;
			byte	btSize = BorderSize(brdBorder);
			Rectangle	rcBorder = Rectangle.Empty;
			Color clrDkColor = Color.Empty;
			Color clrLtColor = Color.Empty;

			// The current node uses the PreSelect colors when they are set and falls back to the
			// regular lead-column colors otherwise.
			if (m_currNodeItem == objItem)
			{
				if (PreSelectBackColor != Color.Empty)
				{
					clrDkColor = PreSelectBackColor;
				}
				else
				{
					clrDkColor = PreColumnBackColor;
				}

				if (PreSelectForeColor != Color.Empty)
				{
					clrLtColor = PreSelectForeColor;
				}
				else
				{
					clrLtColor = PreColumnForeColor;
				}
			}
			else
			{
				clrDkColor = PreColumnBackColor;
				clrLtColor = PreColumnForeColor;
			}

			rcLine.Width = PreColumnWidth;
			rcBorder = rcLine;
			ZalvevikControlPaint.DrawBackground(GP, rcLine, clrDkColor, PreColumnBackColorTo, PreColumnFillType);
			
			switch (PreColumnType)
			{
				case enumPreColumnType.Arrow:
				{
					if (m_currNodeItem == objItem)
					{
						ZalvevikControlPaint.DrawArrow(GP, enumArrowType.Solid, enumArrowDirection.Right, clrLtColor, false, rcLine);
					}
					break;
				}
				case enumPreColumnType.Number0:
				{
					// The text area is shifted up and left by the border size while the number is
					// drawn, then moved back so the border code below sees the original rectangle.
					// Number0 shows nLine as is; Number1 shows nLine + 1, so with m_nVertValue 10
					// the third visible row reads 12 or 13.
					rcLine.Offset(-btSize, -btSize);
					ZalvevikControlPaint.DrawForeGround(GP, nLine.ToString(), Font, clrLtColor, ContentAlignment.MiddleCenter, StringFormat.GenericDefault, rcLine);
					rcLine.Offset(btSize, btSize);
					break;
				}
				case enumPreColumnType.Number1:
				{
					rcLine.Offset(-btSize, -btSize);
					ZalvevikControlPaint.DrawForeGround(GP, (++nLine).ToString(), Font, clrLtColor, ContentAlignment.MiddleCenter, StringFormat.GenericDefault, rcLine);
					rcLine.Offset(btSize, btSize);
					break;
				}
				case enumPreColumnType.Picture:
				{
					if (m_currNodeItem == objItem)
					{
						if (PreColumnPicture != null)
						{
							PaintImageInRect(GP, rcLine, PreColumnPicture, ContentAlignment.MiddleCenter, Point.Empty);
						}
					}
					break;
				}
			}

			// The same one-pixel upward overlap rules as the item border apply, using the lead
			// column's border type.
			if (DisplayHeader)
			{
				if (m_topNodeItem == objItem && (HeaderBorder == enumBorderType.Regular || HeaderBorder == enumBorderType.RoundedEdge))
				{
					if (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge)
					{
						rcLine.Y --;
						rcLine.Height ++;
					}
				}
				else
				{
					if (m_topNodeItem != objItem && (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge))
					{
						rcLine.Y --;
						rcLine.Height ++;
					}
				}
			}
			else
			{
				if (DisplayTitle)
				{
					if (m_topNodeItem == objItem && (TitleBorder == enumBorderType.Regular || TitleBorder == enumBorderType.RoundedEdge))
					{
						if (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge)
						{
							rcLine.Y --;
							rcLine.Height ++;
						}
					}
					else
					{
						if (m_topNodeItem != objItem && (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge))
						{
							rcLine.Y --;
							rcLine.Height ++;
						}
					}
				}
				else
				{
					if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
					{
						if (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge)
						{
							rcLine.Y --;
							rcLine.Height ++;
						}
					}
				}
			}
				
			// With a line-style control border, the lead column moves one pixel left so its left
			// edge lies on the control border.
			if (m_enumBorderType == enumBorderType.Regular || m_enumBorderType == enumBorderType.RoundedEdge)
			{
				if (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge)
				{
					rcLine.X --;
					rcLine.Width ++;
				}
			}

			ZalvevikControlPaint.DrawBorder(GP, brdBorder, m_clrBorderColor, rcLine);

			// The current row gets an extra PreSelectBorder frame inset by the border size, and
			// pulled out one pixel up and left when the column border is a line style.
			if (m_currNodeItem == objItem)
			{
				rcBorder.Inflate(-btSize, -btSize);

				if (brdBorder == enumBorderType.Regular || brdBorder == enumBorderType.RoundedEdge)
				{
					rcBorder.X --;
					rcBorder.Width ++;
					rcBorder.Y --;
					rcBorder.Height ++;
				}

				ZalvevikControlPaint.DrawBorder(GP, PreSelectBorder, m_clrBorderColor, rcBorder);
			}
		}

		/// <summary>
		/// Draws an expand or collapse box at the left of rcLine, then narrows rcLine by reference
		/// so the caller paints the row content to the right of the box.
		/// </summary>
		private void PaintPlusMinus(Graphics GP, zalvevikNodeItem objItem, ContentAlignment alignBox, ref Rectangle rcLine)
		{
			int		nTopOffset = 0;
			int		nPlusSize = 0;
			int		nMinusSize = 0;
			int		nBoxSize = 0;

			Rectangle rcPlusMinus = rcLine;

			// The box side is the larger of the plus and minus image heights, each capped at the
			// row height minus 2, or 9 when neither image is set. For example, a 16-pixel image
			// gives 16 in a 20-pixel row but 10 in a 12-pixel row.
			if (ImagePlus != null)
			{
				nPlusSize = Math.Min(rcLine.Height - 2, ImagePlus.Height);
			}

			if (ImageMinus != null)
			{
				nMinusSize = Math.Min(rcLine.Height - 2, ImageMinus.Height);
			}

			if (nMinusSize != 0 || nPlusSize != 0)
			{
				nBoxSize = Math.Max(nMinusSize, nPlusSize);
				rcPlusMinus.Height = nBoxSize;
				rcPlusMinus.Width = nBoxSize;
			}
			else
			{
				nBoxSize = 9;
				rcPlusMinus.Height = 9;
				rcPlusMinus.Width = 9;
			}

			// Top alignment puts the box one pixel below the row top, bottom alignment one pixel
			// above the row bottom, and anything else centers it; for example, (20 - 9) / 2 gives
			// 5.
			if (alignBox == ContentAlignment.TopLeft || alignBox == ContentAlignment.TopCenter || alignBox == ContentAlignment.TopRight)
			{
				nTopOffset = 1;
			}
			else if (alignBox == ContentAlignment.BottomLeft || alignBox == ContentAlignment.BottomCenter || alignBox == ContentAlignment.BottomRight)
			{
				nTopOffset = rcLine.Height - nBoxSize - 1;
			}
			else
			{
				nTopOffset = (rcLine.Height - nBoxSize) / 2;
			}

			// The box always sits 5 pixels in from the row's left edge.
			rcPlusMinus.Offset(5, nTopOffset);

			// A missing image for the current state falls back to a drawn box that keeps the size
			// chosen above.
			if (ImagePlus != null && !objItem.IsExpanded)
			{
				GP.DrawImage(ImagePlus, rcPlusMinus);
			}
			else if (ImageMinus != null && objItem.IsExpanded)
			{
				GP.DrawImage(ImageMinus, rcPlusMinus);
			}
			else
			{
				// The side shrinks by one because DrawRectangle adds a pixel, and the inflate by
				// -2 keeps the sign two pixels inside the frame. A horizontal bar marks the box,
				// with a vertical bar added while the node is collapsed.
				rcPlusMinus.Width -= 1;
				rcPlusMinus.Height -= 1;
				PaintCtrlBack(GP, rcPlusMinus, Color.White, Color.Empty, enumFillType.Solid);

				Pen pen = new Pen(LineColor);

				GP.DrawRectangle(pen, rcPlusMinus);
				rcPlusMinus.Inflate(-2, -2);
				
				GP.DrawLine(pen, rcPlusMinus.Left, rcPlusMinus.Top + rcPlusMinus.Height / 2, rcPlusMinus.Right, rcPlusMinus.Top + rcPlusMinus.Height / 2);
				
				if (!objItem.IsExpanded)
				{
					GP.DrawLine(pen, rcPlusMinus.Left + rcPlusMinus.Width / 2, rcPlusMinus.Top, rcPlusMinus.Left + rcPlusMinus.Width / 2, rcPlusMinus.Bottom);
				}

				pen.Dispose();
			}

			// The content starts after the margin and the box; with the default 9-pixel box,
			// rcLine moves 14 pixels right and loses 14 pixels of width.
			rcLine.Offset(5 + nBoxSize, 0);
			rcLine.Width -= 5 + nBoxSize;
		}
		#endregion #region Class Painting Methods
    }
}
