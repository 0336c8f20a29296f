/*
 * Paints the pieces of a list or tree control: one node's row (indent, expand glyph, icon and text
 * with selection colours), the title band and the background image. PaintText works on a row
 * rectangle that each step narrows. The indent and glyph come first, then the icon, then the text,
 * so each part starts where the one before it ended. It sets a clip, so it saves the caller's
 * graphics state and restores it at the end. PaintTitle fills the band, insets it by the border,
 * places the image and then the text, and draws the border last. DrawBackgroundImage picks its
 * drawing call from the layout and from whether the laid-out image fits inside the given area.
 */
#region Using directives

using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel.Design;
using System.Collections.Generic;
using System.Drawing.Text;
using System.Drawing.Printing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Zalvevik;
using Zalvevik.Conversion;
using Zalvevik.Drawing;

#endregion 

namespace Zalvevik.WinControl
{
#region ZalvevikListControl

  public partial class ZalvevikListControl : zalvevikControl
  {

    #region SRV_PaintText
    /// <summary>
    /// Draws one node into rcLine and keeps no state between calls. Level and selection come from
    /// GetLevel and GetItemSelected. The two list types indent rows by different rules.
    /// </summary>
    private void PaintText(Graphics GP, zalvevikNodeItem objItem, Rectangle rcLine,int nLine) 
    {
      int iImageIndex = -1;
      int iLevel = 0;
      bool bIsSelected = false;
      Size sSize = Size.Empty;
      Font fntFont = null;
      Color clrFore = Color.Empty;
      Color clrBack = Color.Empty;
      Rectangle rcBack = rcLine, rcImage = Rectangle.Empty, rcRect = rcLine;
      StringFormat strFormat = new StringFormat(StringFormat.GenericDefault);
      // The clip set below would otherwise stay on the caller's Graphics; Restore at the end puts
      // back the saved clip and transform.
      GraphicsState state = GP.Save();
      ContentAlignment caTextAlign = ContentAlignment.MiddleLeft;

      strFormat.HotkeyPrefix = HotkeyPrefix.None;
      iLevel = GetLevel(objItem, 0);
      bIsSelected = GetItemSelected(objItem);
      // ListView mode: a top-level row gets no level indent. A child that has children is indented
      // by its full level. A leaf child is indented one level less and then shifted through
      // OffsetPlusMinus on its parent. For example, at level 2 a node with children moves 28
      // pixels right and a leaf moves 14.
      if (ListType == enumListType.ListView)
      {
        // A top-level leaf skips both branches, so rcBack stays the full row with no m_nBuff shift
        // and no clip is set.
        if (iLevel == 0)
        {
          if (objItem.Nodes.Count > 0)
          {
            // rcLine goes by ref, so whatever the call leaves in it becomes the base for rcBack.
            PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcLine);
            rcBack = rcLine;
            // The icon and text area starts m_nBuff pixels right of the adjusted row and is that
            // much narrower. The same rectangle becomes the clip.
            rcBack.Offset(m_nBuff, 0);
            rcBack.Width -= m_nBuff;
            GP.SetClip(rcBack);
          }
        }
        else
        {
          if (objItem.Nodes.Count > 0) 
          {
            rcLine.Offset(iLevel * 14, 0);
            rcLine.Width -= (iLevel * 14);
            PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcLine);
            rcBack = rcLine;
            rcBack.Offset(m_nBuff, 0);
            rcBack.Width -= m_nBuff;
          }
          else
          {
            rcLine.Offset(((iLevel - 1) * 14), 0);
            rcLine.Width -= ((iLevel - 1) * 14);
            this.OffsetPlusMinus(objItem.Parent, ContentAlignment.MiddleCenter, ref rcLine);
            rcBack = rcLine;
            rcBack.Offset(m_nBuff, 0);
            rcBack.Width -= m_nBuff;
          }
          GP.SetClip(rcBack);
        }
      }
      else
      {
        // Tree mode always indents by the full level, level times 14. A leaf is shifted by
        // OffsetPlusMinus on itself instead of having a glyph painted.
        rcLine.Offset(iLevel * 14, 0);
        rcLine.Width -= (iLevel * 14);
        if (objItem.Nodes.Count > 0)
        {
          PaintPlusMinus(GP, objItem, ContentAlignment.MiddleCenter, ref rcLine);
        }
        else
        {
          this.OffsetPlusMinus(objItem, ContentAlignment.MiddleCenter, ref rcLine);
        }
        rcBack = rcLine;
        rcBack.Offset(m_nBuff, 0);
        rcBack.Width -= m_nBuff;
        GP.SetClip(rcBack);
      }
      // SelectedImageIndex is used only when the node is selected and the index is inside the
      // image list. Otherwise ImageIndex is used if it is in range, and -1 means no icon. Example:
      // with 3 images, a selected node with SelectedImageIndex 5 and ImageIndex 1 shows image 1.
      if (ImageList != null)
      {
        if ((bIsSelected) && (objItem.SelectedImageIndex < ImageList.Images.Count) && (objItem.SelectedImageIndex >= 0))
        {
          iImageIndex = objItem.SelectedImageIndex;
        }
        else if ((objItem.ImageIndex < ImageList.Images.Count) && (objItem.ImageIndex >= 0))
        {
          iImageIndex = objItem.ImageIndex;
        }
        else
        {
          iImageIndex = -1;
        }
      }
      else
      {
        iImageIndex = -1;
      }

      if (iImageIndex >= 0)
      {
        rcImage = rcBack;
        this.PaintImageInRect(GP, rcImage, this.ImageList.Images[iImageIndex], objItem.ImageAlign, objItem.ImageOffset);
        // A left icon moves the text area right by offset X plus image width plus 1. A 16-pixel
        // image with offset X 2 moves it 19 pixels and narrows it 19. A right icon narrows it by
        // width plus 1, less offset X, so the net change is 15. Centre alignments leave the text
        // area as it is.
        switch (objItem.ImageAlign)
        {
          case ContentAlignment.TopLeft:
          case ContentAlignment.MiddleLeft:
          case ContentAlignment.BottomLeft:
            Point ptOld = objItem.ImageOffset;
            rcBack.Offset(ptOld.X + ImageList.Images[iImageIndex].Width + 1, 0);
            rcBack.Width -= objItem.ImageOffset.X + ImageList.Images[iImageIndex].Width + 1;
            break;
          case ContentAlignment.TopRight:
          case ContentAlignment.MiddleRight:
          case ContentAlignment.BottomRight:
            rcBack.Width -= ImageList.Images[iImageIndex].Width + 1;
            rcBack.Width += objItem.ImageOffset.X;
            break;
        }
      }

      caTextAlign = ContentAlignment.MiddleLeft;
      
      // Font order: the item's own font, then SelectedFont for a selected row, then the control
      // font.
      if (objItem.Font != null)
      {
        fntFont = objItem.Font;
      }
      else if (bIsSelected)
      {
        fntFont = this.SelectedFont;
      }
      else
      {
        fntFont = this.Font;
      }

      strFormat.FormatFlags |= StringFormatFlags.NoWrap;
      strFormat.Trimming = StringTrimming.EllipsisCharacter;

      // Selection colours override the item's ForeColor. Focus chooses between the selected and
      // the inactive colour.
      if (bIsSelected)
      {
        if (this.Focused)
        {
          clrFore = this.SelectedForeColor;
        }
        else
        {
          clrFore = this.InactiveForeColor;
        }
      }
      else if (objItem.ForeColor != Color.Empty)
      {
        clrFore = objItem.ForeColor;
      }
      else
      {
        clrFore = this.ForeColor;
      }
      // TextOnly highlights only behind the measured text. The measured size is clamped to rcBack,
      // so an ellipsised long text never gets a highlight wider than the space it has.
      if ((bIsSelected) && (this.SelectedStyle == enumSelectedStyle.TextOnly))
      {
        sSize = TextRenderer.MeasureText(GP, objItem.Text, fntFont, rcBack.Size, this.TranslateAlignment(caTextAlign) | TextFormatFlags.EndEllipsis);
        sSize = new Size(Math.Min(sSize.Width, rcBack.Width), Math.Min(sSize.Height, rcBack.Height));
        rcRect = this.AlignRectangle(sSize, rcBack, caTextAlign);

        if (this.Focused)
        {
          clrBack = this.SelectedBackColor;
        }
        else
        {
          clrBack = this.InactiveBackColor;
        }
        // The gradient's second colour is SelectedBackColorTo whether or not the control has
        // focus.
        ZalvevikControlPaint.DrawBackground(GP, rcRect, clrBack, this.SelectedBackColorTo, this.SelectedFillType);

        ZalvevikControlPaint.DrawText(GP, objItem.Text, fntFont, clrFore, rcBack, caTextAlign, strFormat);
      }
      else
      {
        ZalvevikControlPaint.DrawText(GP, objItem.Text, fntFont, clrFore, rcBack, caTextAlign, strFormat);
      }
      strFormat.Dispose();
      GP.Restore(state);
    }
    #endregion

    #region SRV_PaintTitle
    /// <summary>
    /// Draws a band TitleHeight pixels tall at the top of rect, then the image, the text and the
    /// border.
    /// </summary>
    private void PaintTitle(Graphics graphics, Rectangle rect)
    {
      Rectangle rcTitle = rect;
      Rectangle rcInside = rect;
      int iSize = 0;
      StringFormat sfRead = new StringFormat(StringFormat.GenericDefault);

      sfRead.HotkeyPrefix = HotkeyPrefix.None;

      rcTitle.Height = this.TitleHeight;

      // The fill is skipped if either the start colour or the end colour is Transparent.
      if ((this.TitleBackColor != Color.Transparent) && (this.TitleBackColorTo != Color.Transparent))
      {
        PaintCtrlBack(graphics, rcTitle, this.TitleBackColor, this.TitleBackColorMiddle, this.TitleBackColorTo, this.TitleFillType);
      }

      rcInside = rcTitle;
      // Image and text stay inside the title border on all four sides.
      iSize = this.BorderSize(this.TitleBorder);
      rcInside.Inflate(-iSize, -iSize);

      if (this.TitleImage != null)
      {
        // A left image moves the text area right by the image width and a right image narrows it.
        // A centred image leaves the area unchanged.
        rcInside.Inflate(-1, -1);
        PaintImageInRect(graphics, rcInside, this.TitleImage, this.TitleImageAlign, Point.Empty);
        switch (this.TitleImageAlign)
        {
          case ContentAlignment.TopLeft:
          case ContentAlignment.MiddleLeft:
          case ContentAlignment.BottomLeft:
            rcInside.Offset(this.TitleImage.Width, 0);
            rcInside.Width -= this.TitleImage.Width;
            break;
          case ContentAlignment.TopRight:
          case ContentAlignment.MiddleRight:
          case ContentAlignment.BottomRight:
            rcInside.Width -= this.TitleImage.Width;
            break;
        }
      }

      if (this.TitleText.Length > 0)
      {
        // With offset (0,0) this gives a 3-pixel margin on every side: X and Y grow by 3, width
        // and height shrink by 6. With offset X 4, X grows by 7 and width shrinks by 2.
        rcInside.X += TitleTextOffset.X + 3;
        rcInside.Width += TitleTextOffset.X - 6;
        rcInside.Y += TitleTextOffset.Y + 3;
        rcInside.Height += TitleTextOffset.Y - 6;
        sfRead.Trimming = StringTrimming.EllipsisCharacter;
        ZalvevikControlPaint.DrawForeGround(graphics, this.TitleText, this.TitleFont, this.TitleForeColor, this.TitleAlign, sfRead, rcInside);
      }
      sfRead.Dispose();

      // The border rectangle is moved up and left by one pixel and enlarged only when the control
      // border and the title border are both Regular or RoundedEdge.
      if (this.m_enumBorderType == enumBorderType.Regular || this.m_enumBorderType == enumBorderType.RoundedEdge)
        if (this.TitleBorder == enumBorderType.Regular || this.TitleBorder == enumBorderType.RoundedEdge)
        {
          rcTitle.Y -= 1;
          rcTitle.X -= 1;
          rcTitle.Height += 1;
          rcTitle.Width += 2;
        }

      PaintCtrlBorder(graphics, rcTitle, this.TitleBorder, this.m_clrBorderColor);
    }
    #endregion

    #region SRV_DrawBackgroundImage

    /// <summary>
    /// Draws BackgroundImage into rcBack and does nothing when there is no image. Tiling,
    /// overflowing layouts and fitting layouts each use a different drawing call.
    /// </summary>
    private void DrawBackgroundImage(Graphics graphics, Rectangle rcBack)
    {
      Rectangle rcReal = Rectangle.Empty;
      Rectangle rcLayout = Rectangle.Empty;
      Rectangle backGround = Rectangle.Empty;
      ImageAttributes ia = null;

      if (this.BackgroundImage != null)
      {
        rcLayout = this.LayoutBackgroundImage(rcBack, this.BackgroundImage, this.BackgroundImageLayout);

        if (this.BackgroundImageLayout == ImageLayout.Tile)
        {
          // Tiling fills all of rcBack with a texture brush and does not use the layout rectangle.
          using (TextureBrush brush = new TextureBrush(this.BackgroundImage, WrapMode.Tile))
          {
            graphics.FillRectangle(brush, rcBack);
            return;
          }
        }
        else if (rcBack.Contains(rcLayout) == false)
        {
          // Stretch and Zoom scale the whole image into the part of the layout rectangle that lies
          // inside rcBack.
          if (this.BackgroundImageLayout == ImageLayout.Stretch || this.BackgroundImageLayout == ImageLayout.Zoom)
          {
            rcLayout.Intersect(rcBack);
            graphics.DrawImage(this.BackgroundImage, rcLayout);
            return;
          }
          else if (this.BackgroundImageLayout == ImageLayout.None)
          {
            // None draws the image's top-left pixels, unscaled, at the visible part of the layout.
            backGround = rcLayout;
            backGround.Intersect(rcBack);
            graphics.DrawImage(this.BackgroundImage, backGround, 0, 0, backGround.Width, backGround.Height, GraphicsUnit.Pixel);
            return;
          }
          else
          {
            //Center
            backGround = rcLayout;
            // The source offset is how far the visible part starts inside the layout. Example: a
            // 200-pixel-wide image centred in a 100-pixel area at X 0 has layout X -50, so source
            // pixels 50 to 149 are drawn.
            backGround.Intersect(rcBack);
            rcReal = new Rectangle(new Point(backGround.X - rcLayout.X, backGround.Y - rcLayout.Y), backGround.Size);
            graphics.DrawImage(this.BackgroundImage, backGround, rcReal.X, rcReal.Y, rcReal.Width, rcReal.Height, GraphicsUnit.Pixel);
            return;
          }
        }
        else
        {
          // TileFlipXY makes GDI+ sample mirrored pixels at the image edges when scaling, instead
          // of transparent ones, so no faint border appears around the image.
          ia = new ImageAttributes();
          ia.SetWrapMode(WrapMode.TileFlipXY);
          graphics.DrawImage(this.BackgroundImage, rcLayout, 0, 0, this.BackgroundImage.Width, this.BackgroundImage.Height, GraphicsUnit.Pixel, ia);
          ia.Dispose();
        }
      }
    }

    #endregion
  }
  #endregion
}
