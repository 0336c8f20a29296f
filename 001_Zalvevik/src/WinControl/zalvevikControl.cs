/*
 * Base class of the library's painted controls. It holds the painting helpers the derived
 * controls share, each a thin layer over ZalvevikControlPaint.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Zalvevik.Drawing;

namespace Zalvevik.WinControl
{
	public class zalvevikControl : Control
	{
		public zalvevikControl() : base()
		{
		}

		/// <summary>
		/// Fills rc from clrFrom to clrTo in the given pattern; an empty clrTo fills solid.
		/// </summary>
		protected void PaintCtrlBack(Graphics graphics, Rectangle rc, Color clrFrom, Color clrTo, enumFillType enumFill)
		{
			ZalvevikControlPaint.DrawBackground(graphics, rc, clrFrom, clrTo, enumFill);
		}

		/// <summary>
		/// Three-stop fill; without a middle colour it is the two-colour fill.
		/// </summary>
		protected void PaintCtrlBack(Graphics graphics, Rectangle rc, Color clrFrom, Color clrMiddle, Color clrTo, enumFillType enumFill)
		{
			ZalvevikControlPaint.DrawBackground(graphics, rc, clrFrom, clrMiddle, clrTo, enumFill);
		}

		protected void PaintCtrlBorder(Graphics graphics, Rectangle rc, enumBorderType enumBorder, Color clrBorder)
		{
			ZalvevikControlPaint.DrawBorder(graphics, enumBorder, clrBorder, rc);
		}

		/// <summary>
		/// Draws img at its own size, placed in rc by the alignment and moved by the offset, and
		/// returns the width it takes up (0 without an image).
		/// </summary>
		protected int PaintImageInRect(Graphics graphics, Rectangle rc, Image img, ContentAlignment enumAlign, Point ptOffset)
		{
			if (img == null)
				return 0;
			ZalvevikControlPaint.DrawPicClip(graphics, img, Color.Empty, Color.Empty, enumAlign, ptOffset, rc);
			return img.Width;
		}

		/// <summary>
		/// Pixels a border of the given type takes on each side.
		/// </summary>
		protected byte BorderSize(enumBorderType enumBorder)
		{
			return BorderWidth(enumBorder);
		}

		internal static byte BorderWidth(enumBorderType enumBorder)
		{
			switch (enumBorder)
			{
				case enumBorderType.None:
				case enumBorderType.Default:
					return 0;
				case enumBorderType.Raised:
				case enumBorderType.Lowered:
					return 2;
				default:
					return 1;
			}
		}
	}
}
