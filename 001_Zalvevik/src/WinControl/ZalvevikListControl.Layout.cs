/*
 * Works out where each part of a row goes in a list or tree control and paints the frame of the
 * list. LayoutTextAndImage takes a text size, an image size, their alignments and a relation, and
 * builds the text and image rectangles from SplitRectangle, GetOppositeRelation,
 * ExpandRectangleBounds and AlignRectangle. The connector-line helpers (GetLevelPoint and the
 * horizontal and vertical start and end points) all find the plus/minus box the same way. They
 * first trim the row by HeightOffset, then shift it 14 pixels per nesting level, then call
 * GetPlusMinusBox. PrintList and PrintListWithHeaderLine store the full rectangle in
 * m_rcBoundList, paint the title and header strips from the top down, and pass what is left to
 * PrintItems.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Zalvevik.WinControl
{
	public partial class ZalvevikListControl : zalvevikControl
	{
		#region Methods

		#region Private methods

		/// <summary>
		/// When m_bSelectedNodes is set, every node reached from FindFirstNode through
		/// NextVisibleNode is deselected. Otherwise only m_currNodeItem is cleared, and nothing
		/// happens if it is null.
		/// </summary>
		private void UnselectNodes()
		{
			if(m_bSelectedNodes == true)
			{
				for(zalvevikNodeItem objNext = FindFirstNode(); objNext != null; objNext = objNext.NextVisibleNode())
				{
					objNext.Selected = false;
				}
			}
			else
			{
				if(m_currNodeItem != null)
				{
					m_currNodeItem.Selected = false;
				}
			}

			// The flag is cleared on both paths, so the next call takes the short path that only
			// touches m_currNodeItem.
			m_bSelectedNodes = false;
		}

		/// <summary>
		/// Header rows, lists without columns and lists whose header is hidden keep the edited text
		/// in Text. Otherwise it goes into cell 0. The item is then stored on m_eventItemArgs.
		/// objItem and m_objEdit must not be null.
		/// </summary>
		private void WriteBackText(zalvevikNodeItem objItem)
		{
			if(objItem.Header == true || this.Columns.Count == 0 || this.DisplayHeader == false)
			{
				objItem.Text = m_objEdit.Text;
			}
			else
			{
				objItem.SetCellText(0, m_objEdit.Text);	
			}

			m_eventItemArgs.Item = objItem;
		}

		#endregion

		#endregion

		/// <summary>
		/// Takes the content size off one axis. The axis is vertical if either vertical flag is
		/// set, even when a horizontal flag is set too. Example: 100x40 minus 16x16 gives 84x40 for
		/// ImageBeforeText and 100x24 for ImageAboveText. The result is not clamped, so it can go
		/// negative.
		/// </summary>
		internal System.Drawing.Size SubAlignRegion(Size szCurrent, Size szContent, System.Windows.Forms.TextImageRelation enumRelation)
		{
			if((enumRelation & (System.Windows.Forms.TextImageRelation.ImageAboveText | System.Windows.Forms.TextImageRelation.TextAboveImage)) != 0)
			{
				//Vertical
				szCurrent.Height -= szContent.Height;
				return szCurrent;
			}

			//Horizontal
			szCurrent.Width -= szContent.Width;
			return szCurrent;
		}

		/// <summary>
		/// Stacks the content onto the current size. Example: 50x12 text plus a 16x16 image gives
		/// 66x16 side by side (ImageBeforeText) and 50x28 stacked (ImageAboveText).
		/// </summary>
		internal System.Drawing.Size AddAlignRegion(Size szCurrent, Size szContent, System.Windows.Forms.TextImageRelation enumRelation)
		{
			if((enumRelation & (System.Windows.Forms.TextImageRelation.ImageAboveText | System.Windows.Forms.TextImageRelation.TextAboveImage)) != 0)
			{
				//Vertical
				szCurrent.Width = Math.Max(szCurrent.Width, szContent.Width);
				szCurrent.Height += szContent.Height;
				return szCurrent;
			}

			//Horizontal
			szCurrent.Width += szContent.Width;
			szCurrent.Height = Math.Max(szCurrent.Height, szContent.Height);
			return szCurrent;
		}

		/// <summary>
		/// Places a box of size szTarget inside rcContent. With no right or centre flag it stays at
		/// the left, and with no bottom or middle flag it stays at the top. Example: 16x16 in
		/// (0,0,100,40) with MiddleRight gives (84,12,16,16). A target larger than the content
		/// gives negative offsets, so the result spills outside.
		/// </summary>
		internal System.Drawing.Rectangle AlignRectangle(Size szTarget, System.Drawing.Rectangle rcContent, System.Drawing.ContentAlignment enumAlign)
		{
			//Horizontal
			if((enumAlign & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0)
			{
				rcContent.X += rcContent.Width - szTarget.Width;
			}
			else if((enumAlign & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0)
			{
				rcContent.X += (rcContent.Width - szTarget.Width) / 2;
			}
			// The width is always replaced, so the result has the target's size even when it stays
			// left-aligned.
			rcContent.Width = szTarget.Width;

			//Vertical
			if((enumAlign & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0)
			{
				rcContent.Y += rcContent.Height - szTarget.Height;
			}
			else if((enumAlign & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0)
			{
				rcContent.Y += (rcContent.Height - szTarget.Height) / 2;
			}
			rcContent.Height = szTarget.Height;

			return rcContent;
		}

		/// <summary>
		/// Turns an image alignment into the relation that puts the image on that side of the text.
		/// For example, TopLeft means the image is above and before the text. MiddleCenter, and any
		/// value not listed, gives Overlay. LayoutTextAndImage uses this to test whether the image
		/// alignment agrees with the relation it was asked for.
		/// </summary>
		internal System.Windows.Forms.TextImageRelation ImageAlignToRelation(System.Drawing.ContentAlignment enumAlign)
		{
			System.Windows.Forms.TextImageRelation enumRelation = System.Windows.Forms.TextImageRelation.Overlay;

			//Convert alignment to relation
			switch(enumAlign)
			{
			case System.Drawing.ContentAlignment.TopLeft:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageAboveText | System.Windows.Forms.TextImageRelation.ImageBeforeText;
				break;

			case System.Drawing.ContentAlignment.TopCenter:	
				enumRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
				break;

			case System.Drawing.ContentAlignment.TopRight:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageAboveText | System.Windows.Forms.TextImageRelation.TextBeforeImage;
				break;

			case System.Drawing.ContentAlignment.MiddleLeft:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
				break;

			case System.Drawing.ContentAlignment.MiddleCenter:
				enumRelation = System.Windows.Forms.TextImageRelation.Overlay;
				break;

			case System.Drawing.ContentAlignment.MiddleRight:
				enumRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage;
				break;

			case System.Drawing.ContentAlignment.BottomLeft:
				enumRelation = System.Windows.Forms.TextImageRelation.TextAboveImage | System.Windows.Forms.TextImageRelation.ImageBeforeText;
				break;

			case System.Drawing.ContentAlignment.BottomCenter:
				enumRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
				break;

			case System.Drawing.ContentAlignment.BottomRight:
				enumRelation = System.Windows.Forms.TextImageRelation.TextAboveImage | System.Windows.Forms.TextImageRelation.TextBeforeImage;
				break;

			}

			return enumRelation;
		}

		/// <summary>
		/// Mirror of ImageAlignToRelation, seen from the text side. For example, text aligned
		/// MiddleRight gives ImageBeforeText, because text on the right means the image comes
		/// first. Values not listed give Overlay.
		/// </summary>
		internal System.Windows.Forms.TextImageRelation TextAlignToRelation(System.Drawing.ContentAlignment enumAlign)
		{
			System.Windows.Forms.TextImageRelation enumRelation = System.Windows.Forms.TextImageRelation.Overlay;

			//Convert alignment to relation
			switch(enumAlign)
			{
			case System.Drawing.ContentAlignment.TopLeft:
				enumRelation = System.Windows.Forms.TextImageRelation.TextAboveImage | System.Windows.Forms.TextImageRelation.TextBeforeImage;
				break;

			case System.Drawing.ContentAlignment.TopCenter:	
				enumRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
				break;

			case System.Drawing.ContentAlignment.TopRight:
				enumRelation = System.Windows.Forms.TextImageRelation.TextAboveImage | System.Windows.Forms.TextImageRelation.ImageBeforeText;
				break;

			case System.Drawing.ContentAlignment.MiddleLeft:
				enumRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage;
				break;

			case System.Drawing.ContentAlignment.MiddleCenter:
				enumRelation = System.Windows.Forms.TextImageRelation.Overlay;
				break;

			case System.Drawing.ContentAlignment.MiddleRight:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
				break;

			case System.Drawing.ContentAlignment.BottomLeft:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageAboveText | System.Windows.Forms.TextImageRelation.TextBeforeImage;
				break;

			case System.Drawing.ContentAlignment.BottomCenter:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
				break;

			case System.Drawing.ContentAlignment.BottomRight:
				enumRelation = System.Windows.Forms.TextImageRelation.ImageAboveText | System.Windows.Forms.TextImageRelation.ImageBeforeText;
				break;
			}

			return enumRelation;
		}

		/// <summary>
		/// Region 1 gets a strip of the content's size on the side named by the relation, and
		/// region 2 gets the rest of the bounds. Example: bounds (0,0,100,20), content 16 wide,
		/// ImageBeforeText gives region 1 (0,0,16,20) and region 2 (16,0,84,20). The Text* cases
		/// put region 1 at the bottom or right instead. Overlay or a combined flag value matches no
		/// case, and both regions stay equal to the bounds.
		/// </summary>
		internal void SplitRectangle(Rectangle rcBounds, System.Drawing.Size szContent, System.Windows.Forms.TextImageRelation enumRelation, out System.Drawing.Rectangle rcRegion1, out System.Drawing.Rectangle rcRegion2)
		{
			rcRegion1 = rcRegion2 = rcBounds;

			switch(enumRelation)
			{
			case System.Windows.Forms.TextImageRelation.ImageAboveText:
				rcRegion1.Height = szContent.Height;
				rcRegion2.Y += szContent.Height;
				rcRegion2.Height -= szContent.Height;
				break;

			case System.Windows.Forms.TextImageRelation.TextAboveImage:
				rcRegion1.Y += rcBounds.Height - szContent.Height;
				rcRegion1.Height = szContent.Height;
				rcRegion2.Height -= szContent.Height;
				break;

			case System.Windows.Forms.TextImageRelation.ImageBeforeText:
				rcRegion1.Width = szContent.Width;
				rcRegion2.X += szContent.Width;
				rcRegion2.Width -= szContent.Width;
				break;

			case System.Windows.Forms.TextImageRelation.TextBeforeImage:
				rcRegion1.X += rcBounds.Width - szContent.Width;
				rcRegion1.Width = szContent.Width;
				rcRegion2.Width -= szContent.Width;
				break;
				
			}

			return;
		}

		/// <summary>
		/// Stretches both regions out to the outer bounds on every side except the edge they share.
		/// Example, ImageBeforeText: region 1 runs from the left of the bounds to its own right
		/// edge, and region 2 runs from its own left edge to the right of the bounds, both at full
		/// height. Relations that match no case leave the regions as they are.
		/// </summary>
		internal void ExpandRectangleBounds(System.Drawing.Rectangle rcBounds, System.Windows.Forms.TextImageRelation enumRelation, ref System.Drawing.Rectangle rcRegion1, ref System.Drawing.Rectangle rcRegion2)
		{

			switch(enumRelation)
			{
			case System.Windows.Forms.TextImageRelation.ImageAboveText:
				rcRegion1 = Rectangle.FromLTRB(rcBounds.Left, rcBounds.Top, rcBounds.Right, rcRegion1.Bottom);
				rcRegion2 = Rectangle.FromLTRB(rcBounds.Left, rcRegion2.Top, rcBounds.Right, rcBounds.Bottom);
				break;

			case System.Windows.Forms.TextImageRelation.TextAboveImage:
				rcRegion1 = Rectangle.FromLTRB(rcBounds.Left, rcRegion1.Top, rcBounds.Right, rcBounds.Bottom);
				rcRegion2 = Rectangle.FromLTRB(rcBounds.Left, rcBounds.Top, rcBounds.Right, rcRegion2.Bottom);
				break;

			case System.Windows.Forms.TextImageRelation.ImageBeforeText:
				rcRegion1 = Rectangle.FromLTRB(rcBounds.Left, rcBounds.Top, rcRegion1.Right, rcBounds.Bottom);
				rcRegion2 = Rectangle.FromLTRB(rcRegion2.Left, rcBounds.Top, rcBounds.Right, rcBounds.Bottom);
				break;

			case System.Windows.Forms.TextImageRelation.TextBeforeImage:
				rcRegion1 = Rectangle.FromLTRB(rcRegion1.Left, rcBounds.Top, rcBounds.Right, rcBounds.Bottom);
				rcRegion2 = Rectangle.FromLTRB(rcBounds.Left, rcBounds.Top, rcRegion2.Right, rcBounds.Bottom);
				break;
				
			}

			return;
		}

		/// <summary>
		/// Tests each single flag from 1 up to TextBeforeImage by shifting left, and ORs in the
		/// swapped flag for each one that is set. Example: ImageAboveText | ImageBeforeText gives
		/// TextAboveImage | TextBeforeImage. Overlay gives Overlay.
		/// </summary>
		internal System.Windows.Forms.TextImageRelation GetOppositeRelation(System.Windows.Forms.TextImageRelation enumRelation)
		{
			System.Windows.Forms.TextImageRelation enumResult = System.Windows.Forms.TextImageRelation.Overlay;
			System.Windows.Forms.TextImageRelation enumTRelation = System.Windows.Forms.TextImageRelation.Overlay;
			int nFlag;

			for(nFlag = 1; nFlag <= (int)System.Windows.Forms.TextImageRelation.TextBeforeImage; nFlag <<= 1)
			{
				//Gets directed orientation
				enumTRelation = (System.Windows.Forms.TextImageRelation)((int)enumRelation & nFlag);

				//Converts now to opposite orientation
				switch(enumTRelation)
				{
				case System.Windows.Forms.TextImageRelation.Overlay:
					break;

				case System.Windows.Forms.TextImageRelation.ImageAboveText:
					enumResult = enumResult | System.Windows.Forms.TextImageRelation.TextAboveImage;
					break;

				case System.Windows.Forms.TextImageRelation.TextAboveImage:
					enumResult = enumResult | System.Windows.Forms.TextImageRelation.ImageAboveText;
					break;

				case System.Windows.Forms.TextImageRelation.ImageBeforeText:
					enumResult = enumResult | System.Windows.Forms.TextImageRelation.TextBeforeImage;
					break;

				case System.Windows.Forms.TextImageRelation.TextBeforeImage:
					enumResult = enumResult | System.Windows.Forms.TextImageRelation.ImageBeforeText;
					break;
				}
			}

			return enumResult;
		}

		/// <summary>
		/// Produces the text and image rectangles inside rcContent. The text rectangle is the whole
		/// region it is given, while the image rectangle is always shrunk to szImage at the end.
		/// </summary>
		internal void LayoutTextAndImage(Rectangle rcContent, Size szText, System.Drawing.ContentAlignment enumTextAlign, Size szImage, System.Drawing.ContentAlignment enumImageAlign, System.Windows.Forms.TextImageRelation enumRelation, out Rectangle rcText, out Rectangle rcImage)
		{
			Size szAlign = Size.Empty;
			Rectangle rcAlign = Rectangle.Empty;

			//Rectangle
			rcText = rcImage = rcContent;

			//Test
			if(szImage == Size.Empty || szText == Size.Empty || enumRelation == TextImageRelation.Overlay)
			{
				// If either size is empty or the relation is Overlay, the text keeps the whole
				// content and the image is only aligned within it.
				rcImage = AlignRectangle(szImage, rcContent, enumImageAlign);
				return;
			}

			//Gets the relation alignment type
			if((enumRelation & (TextImageRelation.ImageAboveText | TextImageRelation.TextAboveImage)) != 0)
			{
				//Vertical
				szAlign.Width = Math.Max(szText.Width, szImage.Width);
				szAlign.Height = szText.Height + szImage.Height;
			}
			else
			{
				//Horizontal
				szAlign.Width = szText.Width + szImage.Width;
				szAlign.Height = Math.Max(szText.Height, szImage.Height);
			}

			//Expands to content rectangle
			szAlign = new Size(Math.Max(rcContent.Width, rcContent.Width), Math.Max(szAlign.Height, szAlign.Height));

			// If the image alignment points the same way as the relation, an image strip is cut
			// from that side of the content and the text gets the rest.
			if((ImageAlignToRelation(enumImageAlign) & enumRelation) != 0)
			{
				SplitRectangle(rcContent, szImage, enumRelation, out rcImage, out rcText);
			}
			else if((TextAlignToRelation(enumTextAlign) & enumRelation) != 0)
			{
				// Otherwise, if the text alignment agrees, a text strip is cut on the opposite
				// side. Example: ImageBeforeText with text aligned MiddleRight puts a text strip
				// szText.Width wide at the right, and the image gets the left part. The out
				// arguments are swapped so rcText receives the strip.
				SplitRectangle(rcContent, szText, GetOppositeRelation(enumRelation), out rcText, out rcImage);
			}
			else
			{
				//Adjustiment
				rcAlign = AlignRectangle(szAlign, rcContent, ContentAlignment.MiddleCenter);
				// When neither alignment agrees, the stacked block is centred, split and then
				// stretched to the content edges. Example: content (0,0,100,20), text 40x12, image
				// 16x16, both aligned MiddleCenter, ImageBeforeText. The block becomes
				// (0,2,100,16). The split gives image (0,2,16,16) and text (16,2,84,16).
				// Stretching gives (0,0,16,20) and (16,0,84,20). The image is finally centred at
				// (0,2,16,16).
				SplitRectangle(rcAlign, szImage, enumRelation, out rcImage, out rcText);
				ExpandRectangleBounds(rcContent, enumRelation, ref rcImage, ref rcText);
			}

			//Adjust rule for images
			rcImage = AlignRectangle(szImage, rcImage, enumImageAlign);

		}

		/// <summary>
		/// TextFormatFlags.Default is top-left, so Top and Left need no flag. Example: BottomCenter
		/// gives Bottom | HorizontalCenter, and TopLeft gives Default.
		/// </summary>
		internal System.Windows.Forms.TextFormatFlags TranslateAlignment(System.Drawing.ContentAlignment enumAlign)
		{
			System.Windows.Forms.TextFormatFlags enumFormat = System.Windows.Forms.TextFormatFlags.Default;

			//Vertical
			if((enumAlign & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0)
			{
				enumFormat = enumFormat | TextFormatFlags.Bottom;
			}
			if((enumAlign & (ContentAlignment.MiddleLeft | ContentAlignment.MiddleCenter | ContentAlignment.MiddleRight)) != 0)
			{
				enumFormat = enumFormat | TextFormatFlags.VerticalCenter;
			}

			//Horizontal
			if((enumAlign & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0)
			{
				enumFormat = enumFormat | TextFormatFlags.Right;
			}
			if((enumAlign & (ContentAlignment.TopCenter | ContentAlignment.MiddleCenter | ContentAlignment.BottomCenter)) != 0)
			{
				enumFormat = enumFormat | TextFormatFlags.HorizontalCenter;
			}

			return enumFormat;
		}

		/// <summary>
		/// Empty in this class, so calling it has no effect unless a derived class overrides it.
		/// </summary>
		protected virtual void UpdateView(zalvevikNodeItem objNode)
		{
		}

		/// <summary>
		/// Returns the rectangle to draw a background image into. A null image, Tile, or any other
		/// layout not listed returns the bounds unchanged. None returns the image size at the
		/// bounds' origin. Stretch returns the bounds size.
		/// </summary>
		private Rectangle LayoutBackgroundImage(Rectangle rcBounds, System.Drawing.Image objImage, ImageLayout enumImageLayout)
		{
			Rectangle rcLayout = rcBounds; //Default
			Size szImage;
			float szZoomW, szZoomH;

			//Guess null
			if(objImage == null)
			{
				return rcLayout;
			}

			//Switch by image layout
			switch(enumImageLayout)
			{
			case System.Windows.Forms.ImageLayout.None:
				rcLayout.Size = objImage.Size;
				break;

			case System.Windows.Forms.ImageLayout.Tile:
				break; //No updates;

			case System.Windows.Forms.ImageLayout.Center:
				rcLayout.Size = objImage.Size;

				// Center moves the image only along an axis where the bounds are larger than the
				// image. An image larger than the bounds stays at the top-left corner.
				if(rcBounds.Width > objImage.Width)
				{
					rcLayout.X += (rcBounds.Width - rcLayout.Width) / 2;
				}

				if(rcBounds.Height > objImage.Height)
				{
					rcLayout.Y += (rcBounds.Height - rcLayout.Height) / 2;
				}
				break;

			case System.Windows.Forms.ImageLayout.Stretch:
				rcLayout.Size = rcBounds.Size;
				break;

			case System.Windows.Forms.ImageLayout.Zoom:
				//Source
				szImage = objImage.Size;

				//Zoom
				szZoomW = (float)rcBounds.Width / (float)szImage.Width;
				szZoomH = (float)rcBounds.Height / (float)szImage.Height;

				// Zoom scales by the smaller of the two ratios so the whole image fits. Example:
				// bounds 120x100 and image 100x50 give ratios 1.2 and 2. The width becomes 120,
				// the height becomes (int)(60 + .5) = 60, and Y moves down by (100 - 60) / 2 = 20.
				if(szZoomW < szZoomH)
				{
					rcLayout.Width = rcBounds.Width;
					rcLayout.Height = (int)((float)szImage.Height * szZoomW + .5f);

					if(rcBounds.Y >= 0)
					{
						// The centring offset is added to the bounds' Y, and it is skipped when
						// the bounds start above zero.
						rcLayout.Y += (rcBounds.Height - rcLayout.Height) / 2;
					}
				}
				else
				{
					rcLayout.Height = rcBounds.Height;
					rcLayout.Width = (int)((float)szImage.Width * szZoomH + .5f);

					if(rcBounds.X >= 0)
					{
						// Same for X: the offset is added to X, and it is skipped when the bounds
						// start left of zero.
						rcLayout.X += (rcBounds.Width - rcLayout.Width) / 2;
					}
				}
				break;
			}

			return rcLayout;
		}

		/// <summary>
		/// Returns a square box, at the row's own X and Y plus an offset of 5 pixels horizontally
		/// and nY vertically. Its side is the larger of the plus and minus image heights, each
		/// capped at the row height minus 2. Example: a 20-pixel row, 16-pixel images and a middle
		/// alignment give a side of 16 and nY = (20 - 16) / 2 = 2.
		/// </summary>
		private Rectangle GetPlusMinusBox(zalvevikNodeItem objNode, System.Drawing.ContentAlignment enumAlignBox, Rectangle rcNode)
		{
			int nX = 0;
			int nY = 0;
			int nyPlus = 0;
			int nyMinus = 0;
			int nyResult = 0;

			Rectangle rcBox = Rectangle.Empty;
			rcBox = rcNode;

			if(ImagePlus != null)
			{
				nyPlus = Math.Min(rcNode.Height - 2, ImagePlus.Height);
			}

			if(ImageMinus != null)
			{
				nyMinus = Math.Min(rcNode.Height - 2, ImageMinus.Height);
			}

			// With no images, or with both sizes at zero, the box falls back to 9 by 9.
			if(nyMinus != 0 || nyPlus != 0)
			{
				nyResult = Math.Max(nyMinus, nyPlus);

				rcBox.Height = nyResult;
				rcBox.Width = nyResult;
			}
			else
			{
				nyResult = 9;
				rcBox.Height = 9;
				rcBox.Width = 9;
			}

			//Sets the y aspect
			if(enumAlignBox == System.Drawing.ContentAlignment.TopLeft || enumAlignBox == System.Drawing.ContentAlignment.TopCenter || enumAlignBox == System.Drawing.ContentAlignment.TopRight)
			{
				nY = 1;
			}
			else if(enumAlignBox == System.Drawing.ContentAlignment.BottomLeft || enumAlignBox == System.Drawing.ContentAlignment.BottomCenter || enumAlignBox == System.Drawing.ContentAlignment.BottomRight)
			{
				nY = rcNode.Height - nyResult - 1;
			}
			else
			{
				nY = (rcNode.Height - nyResult) / 2;
			}

			rcBox.Offset(5, nY);

			return rcBox;
		}

		/// <summary>
		/// Returns the centre of the plus/minus box for a node at the given level. Header rows take
		/// the box's vertical placement from cell 0's text alignment, falling back to MiddleLeft.
		/// Other rows use MiddleCenter.
		/// </summary>
		private Point GetLevelPoint(zalvevikNodeItem objNode, int nLevel, Rectangle rcView)
		{
			Rectangle rcBox = Rectangle.Empty;
			Point pResult = Point.Empty;

			System.Drawing.ContentAlignment enumAlignBox = System.Drawing.ContentAlignment.MiddleCenter;

			zalvevikCellFormat objFormat = null;

			if(objNode.Header == true)
			{
				objFormat = objNode.GetCellFormat(0);
				
				if(objFormat != null)
				{
					enumAlignBox = ConvertAlignment(objFormat.TextAlign, System.Drawing.ContentAlignment.MiddleLeft);
				}
			}

			// When the body is shown, HeightOffset is taken off the row so the box is placed
			// within the remaining top part.
			if(objNode.BodyVisible == true)
			{
				if(objNode.HeightOffset > 0)
				{
					rcView.Height -= objNode.HeightOffset;
				}
			}
			

			if(ListType == enumListType.Default)  
			{
				if(nLevel == 0)
				{
					//First pluse box
					rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcView);
					//Point for the item
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top + rcBox.Height / 2);
				}
				else
				{
					//Move the view to gets a correct aspect
					rcView.Offset(nLevel * 14, 0);
					// Each level indents 14 pixels, and level 0 shifts by nothing. Example: level
					// 2, row (0,0,200,20), no images. The view moves to X 28, the box is
					// (33,5,9,9), and the point is (37,9).
					rcView.Width -= nLevel * 14;
					//Sub nodes
					rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcView);
					//Point for the item
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top + rcBox.Height / 2);
				}
			}
			else
			{
				//Move the view to gets a correct aspect
				rcView.Offset(nLevel * 14, 0);
				rcView.Width -= nLevel * 14;
				//Sub nodes
				rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcView);
				//Point for the item
				pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top + rcBox.Height / 2);
			}

			return pResult;
		}

		/// <summary>
		/// Returns where a horizontal connector starts, which is the box's right edge at its
		/// vertical middle. It uses the same row trimming, indentation and box placement as
		/// GetLevelPoint.
		/// </summary>
		private Point GetHorzStartPoint(zalvevikNodeItem objNode, int nLevel, Rectangle rcNode)
		{
			Rectangle rcBox = Rectangle.Empty;
			Point pResult = Point.Empty;

			System.Drawing.ContentAlignment enumAlignBox = System.Drawing.ContentAlignment.MiddleCenter;

			zalvevikCellFormat objFormat = null;

			if(objNode.Header == true)
			{
				objFormat = objNode.GetCellFormat(0);
				
				if(objFormat != null)
				{
					enumAlignBox = ConvertAlignment(objFormat.TextAlign, System.Drawing.ContentAlignment.MiddleLeft);
				}
			}

			if(objNode.BodyVisible == true)
			{
				if(objNode.HeightOffset > 0)
				{
					rcNode.Height -= objNode.HeightOffset;
				}
			}
			
			if(ListType == enumListType.Default )
			{
				// In the Default list a node without children gets Point.Empty.
				if(objNode.Nodes.Count > 0)
				{
					if(nLevel == 0)
					{
						//Plus / minus position
						rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);
						//Origin point
						pResult = new Point(rcBox.Right, rcBox.Top + rcBox.Height / 2);
					}
					else
					{
						//Move the node
						rcNode.Offset(nLevel * 14, 0);
						rcNode.Width -= nLevel * 14;
						//Plus / minus position
						rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);
						//Origin point
						pResult = new Point(rcBox.Right, rcBox.Top + rcBox.Height / 2);
					}
				}
			}
			else
			{
				//Move always
				rcNode.Offset(nLevel * 14, 0);
				rcNode.Width -= nLevel * 14;

				//Plus / minus position
				rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

				//Origin point
				if(objNode.Nodes.Count > 0)
				{
					pResult = new Point(rcBox.Right, rcBox.Top + rcBox.Height / 2);
				}
				else
				{
					// In other list types a childless node starts one pixel right of the box
					// centre instead.
					pResult = new Point(rcBox.Left + rcBox.Width / 2 + 1, rcBox.Top + rcBox.Height / 2);
				}
			}
			return pResult;
		}

		/// <summary>
		/// Returns where a horizontal connector ends: m_nBuff pixels past the box's right edge,
		/// minus one, at the box's vertical middle.
		/// </summary>
		protected Point GetHorzEndPoint(zalvevikNodeItem objNode, int nLevel, Rectangle rcNode)
		{
			Rectangle rcBox = Rectangle.Empty;
			Point pResult = Point.Empty;

			System.Drawing.ContentAlignment enumAlignBox = System.Drawing.ContentAlignment.MiddleCenter;

			zalvevikCellFormat objFormat = null;

			if(objNode.Header == true)
			{
				objFormat = objNode.GetCellFormat(0);
				
				if(objFormat != null)
				{
					enumAlignBox = ConvertAlignment(objFormat.TextAlign, System.Drawing.ContentAlignment.MiddleLeft);
				}
			}

			if(objNode.BodyVisible == true)
			{
				if(objNode.HeightOffset > 0)
				{
					rcNode.Height -= objNode.HeightOffset;
				}
			}
			
			if(ListType == enumListType.Default )
			{
				// In the Default list a childless node again gets Point.Empty. In other list types
				// both branches use the same formula.
				if(objNode.Nodes.Count > 0)
				{
					if(nLevel == 0)
					{
						//Plus / minus position
						rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);
						//Origin point
						pResult = new Point(rcBox.Right + m_nBuff - 1, rcBox.Top + rcBox.Height / 2);
					}
					else
					{
						//Move the node
						rcNode.Offset(nLevel * 14, 0);
						rcNode.Width -= nLevel * 14;
						//Plus / minus position
						rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);
						//Origin point
						pResult = new Point(rcBox.Right + m_nBuff - 1, rcBox.Top + rcBox.Height / 2);
					}
				}
			}
			else
			{
				//Move always
				rcNode.Offset(nLevel * 14, 0);
				rcNode.Width -= nLevel * 14;

				//Plus / minus position
				rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

				//Origin point
				if(objNode.Nodes.Count > 0)
				{
					pResult = new Point(rcBox.Right + m_nBuff - 1, rcBox.Top + rcBox.Height / 2);
				}
				else
				{
					pResult = new Point(rcBox.Right + m_nBuff - 1, rcBox.Top + rcBox.Height / 2);
				}
			}
			return pResult;
		}

		/// <summary>
		/// Returns where a vertical connector starts: the bottom centre of the box. The Default
		/// list gives this point to every node, with or without children.
		/// </summary>
		private Point GetVertStartPoint(zalvevikNodeItem objNode, int nLevel, Rectangle rcNode)
		{
			Rectangle rcBox = Rectangle.Empty;
			Point pResult = Point.Empty;

			System.Drawing.ContentAlignment enumAlignBox = System.Drawing.ContentAlignment.MiddleCenter;

			zalvevikCellFormat objFormat = null;

			if(objNode.Header == true)
			{
				objFormat = objNode.GetCellFormat(0);
				
				if(objFormat != null)
				{
					enumAlignBox = ConvertAlignment(objFormat.TextAlign, System.Drawing.ContentAlignment.MiddleLeft);
				}
			}

			if(objNode.BodyVisible == true)
			{
				if(objNode.HeightOffset > 0)
				{
					rcNode.Height -= objNode.HeightOffset;
				}
			}
			
			if(ListType == enumListType.Default )
			{
				if(nLevel == 0)
				{
					//Plus / minus position
					rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

					//Origin point
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Bottom);
				}
				else
				{
					//Move node
					rcNode.Offset(nLevel * 14, 0);
					rcNode.Width -= nLevel * 14;

					//Plus / minus position
					rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

					//Origin point
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Bottom);
				}
			}
			else
			{
				//Move always
				rcNode.Offset(nLevel * 14, 0);
				rcNode.Width -= nLevel * 14;

				//Plus / minus position
				rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

				//Origin point
				if(objNode.Nodes.Count > 0)
				{
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Bottom);
				}
				else
				{
					// In other list types a childless node starts from the box centre instead of
					// its bottom.
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top + rcBox.Height / 2);
				}
			}
			return pResult;
		}

		/// <summary>
		/// Returns where a vertical connector ends: the top centre of the box. In list types other
		/// than Default, a childless node uses the box centre.
		/// </summary>
		private Point GetVertEndPoint(zalvevikNodeItem objNode, int nLevel, Rectangle rcNode)
		{
			Rectangle rcBox = Rectangle.Empty;
			Point pResult = Point.Empty;

			System.Drawing.ContentAlignment enumAlignBox = System.Drawing.ContentAlignment.MiddleCenter;

			zalvevikCellFormat objFormat = null;

			if(objNode.Header == true)
			{
				objFormat = objNode.GetCellFormat(0);
				
				if(objFormat != null)
				{
					enumAlignBox = ConvertAlignment(objFormat.TextAlign, System.Drawing.ContentAlignment.MiddleLeft);
				}
			}

			if(objNode.BodyVisible == true)
			{
				if(objNode.HeightOffset > 0)
				{
					rcNode.Height -= objNode.HeightOffset;
				}
			}
			
			if(ListType == enumListType.Default )
			{
				if(nLevel == 0)
				{
					//Plus / minus position
					rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

					//Origin point
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top);
				}
				else
				{
					//Move node
					rcNode.Offset(nLevel * 14, 0);
					rcNode.Width -= nLevel * 14;

					//Plus / minus position
					rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

					//Origin point
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top);
				}
			}
			else
			{
				//Move always
				rcNode.Offset(nLevel * 14, 0);
				rcNode.Width -= nLevel * 14;

				//Plus / minus position
				rcBox = GetPlusMinusBox(objNode, enumAlignBox, rcNode);

				//Origin point
				if(objNode.Nodes.Count > 0)
				{
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top);
				}
				else
				{
					pResult = new Point(rcBox.Left + rcBox.Width / 2, rcBox.Top + rcBox.Height / 2);
				}
			}
			return pResult;
		}

		/// <summary>
		/// Sizes the plus/minus box exactly as GetPlusMinusBox does. Then it moves rcLine past the
		/// 5-pixel margin and the box width, narrowing it by the same amount.
		/// </summary>
		private void OffsetPlusMinus(zalvevikNodeItem objItem, System.Drawing.ContentAlignment alignBox, ref Rectangle rcLine)
		{
			int nY = 0;
			int nxPlus = 0;
			int nxMinus = 0;
			int nyResult = 0;

			Rectangle rcBounds = rcLine;

			if(ImagePlus != null)
			{
				nxPlus = Math.Min(rcLine.Height - 2, ImagePlus.Height);
			}

			if(ImageMinus != null)
			{
				nxMinus = Math.Min(rcLine.Height - 2, ImageMinus.Height);
			}

			if(nxMinus != 0 || nxPlus != 0)
			{
				nyResult = Math.Max(nxMinus, nxPlus);

				rcBounds.Height = nyResult;
				rcBounds.Width = nyResult;
			}
			else
			{
				nyResult = 9;
				rcBounds.Height = 9;
				rcBounds.Width = 9;
			}

			//Aspect
			if(alignBox == System.Drawing.ContentAlignment.TopLeft || alignBox == System.Drawing.ContentAlignment.TopCenter || alignBox == System.Drawing.ContentAlignment.TopRight)
			{
				nY = 1;
			}
			else if(alignBox == System.Drawing.ContentAlignment.BottomLeft || alignBox == System.Drawing.ContentAlignment.BottomCenter || alignBox == System.Drawing.ContentAlignment.BottomRight)
			{
				nY = rcLine.Height - nyResult - 1;
			}
			else
			{
				nY = (rcLine.Height - nyResult) / 2;
			}
			
			//Sets
			rcBounds.Offset(5, nY);

			// Example: with no images the box is 9 wide, so rcLine moves right by 14 and loses 14
			// from its width.
			rcLine.Offset(5 + rcBounds.Width, 0);
			rcLine.Width -= 5 + rcBounds.Width;

		}

		/// <summary>
		/// m_rcBoundList always receives the full rectangle, before any title or header is taken
		/// off. The header is painted only when DisplayHeader is set and there is at least one
		/// column. Each strip that is painted moves the top of the row area down.
		/// </summary>
		protected void PrintList(Graphics graphics, Rectangle rect, zalvevikNodeItem objItems, int nMaxItems, int nxScroll)
		{
			int nYOffset = 0;
			Rectangle rcBounds = rect;
			Rectangle rcClone = rect;

			//Sets the internal rectangle
			m_rcBoundList = rect;

			//Print lists backcolor
			if(HostControl == enumHostControl.Schedule)
			{
				rcClone = rcBounds;
				//Gets the offset of irs displayed parts
				if(DisplayTitle == true && DisplayHeader == true)
				{
					// Example: a title of 20 and a header of 18 make the rows start 38 pixels
					// below the top of the rectangle.
					nYOffset = TitleHeight + HeaderHeight;
				}
				else if(DisplayTitle == true && DisplayHeader == false)
				{
					nYOffset = TitleHeight;
				}
				else
				{
					nYOffset = HeaderHeight;
				}

				//Control background
				PaintCtrlBack(graphics, rcBounds, BackColor, Color.Empty, enumFillType.Solid);

				if(DisplayTitle == true)
				{
					//Paint title

					PaintTitle(graphics, rcBounds);

					//Adjust bounds
					rcBounds.Y += TitleHeight;
					rcBounds.Height -= TitleHeight;
				}

				if(DisplayHeader == true && Columns.Count > 0)
				{
					//Paint header

					PaintHeader(graphics, rcBounds, nxScroll);

					//Adjust bounds
					rcBounds.Y += HeaderHeight;
					rcBounds.Height -= HeaderHeight;
				}

				//Restores
				rcBounds = rcClone;

				//Adjust list bounds
				rcBounds.Y += nYOffset;
				rcBounds.Height -= nYOffset;
			}
			else
			{
				if(DisplayTitle == true)
				{
					//Paint title

					PaintTitle(graphics, rcBounds);

					//Adjust bounds
					rcBounds.Y += TitleHeight;
					rcBounds.Height -= TitleHeight;
				}

				if(DisplayHeader == true && Columns.Count > 0)
				{
					//Paint header

					PaintHeader(graphics, rcBounds, nxScroll);

					//Adjust bounds
					rcBounds.Y += HeaderHeight;
					rcBounds.Height -= HeaderHeight;
				}
			}
			
			//Print items
			PrintItems(graphics, rcBounds, objItems, nMaxItems, nxScroll);
		}

		//Print list with a header of variable height
		protected void PrintListWithHeaderLine(Graphics graphics, Rectangle rect, zalvevikNodeItem objItems, int nMaxItems, int nxScroll, int nHeaderHeight)
		{
			// Works like PrintList but leaves an extra band nHeaderHeight tall below the title and
			// header, and the rows start below that band. Example: title 20, header 18 and
			// nHeaderHeight 30 put the first row 68 pixels down.
			int nYOffset = 0;
			Rectangle rcBounds = rect;
			Rectangle rcClone = rect;

			//Sets the internal rectangle
			m_rcBoundList = rect;

			// A negative band height is clamped to zero, so the rows are never moved upward.
			nHeaderHeight = Math.Max(0, nHeaderHeight);

			//Print lists backcolor
			if(HostControl == enumHostControl.Schedule)
			{
				rcClone = rcBounds;
				//Gets the offset of irs displayed parts
				if(DisplayTitle == true && DisplayHeader == true)
				{
					nYOffset = TitleHeight + HeaderHeight;
				}
				else if(DisplayTitle == true && DisplayHeader == false)
				{
					nYOffset = TitleHeight;
				}
				else
				{
					nYOffset = HeaderHeight;
				}

				//Control background
				PaintCtrlBack(graphics, rcBounds, BackColor, Color.Empty, enumFillType.Solid);

				if(DisplayTitle == true)
				{
					//Paint title

					PaintTitle(graphics, rcBounds);

					//Adjust bounds
					rcBounds.Y += TitleHeight;
					rcBounds.Height -= TitleHeight;
				}

				if(DisplayHeader == true && Columns.Count > 0)
				{
					//Paint header

					PaintHeader(graphics, rcBounds, nxScroll);

					//Adjust bounds
					rcBounds.Y += HeaderHeight;
					rcBounds.Height -= HeaderHeight;
				}

				//Restores
				rcBounds = rcClone;

				//Adjust list bounds
				rcBounds.Y += nYOffset + nHeaderHeight;
				rcBounds.Height -= nYOffset + nHeaderHeight ;
			}
			else
			{
				if(DisplayTitle == true)
				{
					//Paint title

					PaintTitle(graphics, rcBounds);

					//Adjust bounds
					rcBounds.Y += TitleHeight;
					rcBounds.Height -= TitleHeight;
				}

				if(DisplayHeader == true && Columns.Count > 0)
				{
					//Paint header

					PaintHeader(graphics, rcBounds, nxScroll);

					//Adjust bounds
					rcBounds.Y += HeaderHeight;
					rcBounds.Height -= HeaderHeight;
				}

				// Nothing is painted in the extra band here; the row area simply starts below it.
				rcBounds.Y += nHeaderHeight;
				rcBounds.Height -= nHeaderHeight;
			}
			
			//Print items
			PrintItems(graphics, rcBounds, objItems, nMaxItems, nxScroll);
		}

	}
}
