/*
 * Paints the visual parts of custom controls through static GDI+ helpers: rectangle backgrounds in
 * two- or three-colour fill patterns, gradient fills limited to a Region, flat, rounded or 3D
 * borders, arrows, aligned images (optionally masked or disabled), aligned text, and images with a
 * clamped opacity. The two-colour DrawBackground is the core. PaintBorderArea calls it and then
 * DrawBorder, and the three-colour overload falls back to it when a band would not fit or a colour
 * is empty. FillRegion repeats the same pattern geometry but paints only inside a given Region.
 * The image and text methods that narrow the clip widen it again before returning, and the class
 * keeps no state of its own.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;

namespace Zalvevik.Drawing
{	
	/// <summary>
	/// Groups all painting helpers as static methods, so callers pass a Graphics and the geometry
	/// in on every call.
	/// </summary>
	public class ZalvevikControlPaint
	{
		/// <summary>
		/// Has nothing to set up; every shown member is static, so painting needs no instance.
		/// </summary>
		public ZalvevikControlPaint()
		{
		}

        #region DrawBackground()
        /*------------------------------------------------------------------------------------*/
        /// <summary>
        /// Draw the background color or gradient on Graphics
        /// </summary>
        /// <param name="graphics">graphics object</param>
        /// <param name="rcBack">background rectangle</param>
        /// <param name="clrColorFrom">Gradient Color From</param>
        /// <param name="clrColorTo">Gradient Color To</param>
        /// <param name="enumFillType">FillMode</param>
        /*------------------------------------------------------------------------------------*/
        public static void DrawBackground(Graphics graphics, Rectangle rcBack,
            Color clrColorFrom, Color clrColorTo, enumFillType enumFillType)
        {
            // pt1 to pt6 and ptCenter are reused by several cases. In Diamond, pt1, pt2, pt3 and
            // pt4 are the top-left, top-middle, middle-left and centre points, and pt5 and pt6 are
            // the top-right and bottom-right corners.
            int i;
            Brush brush = null;
            Point pt1;
            Point pt2;
            Point pt3;
            Point pt4;
            Point pt5;
            Point pt6;
            Point ptCenter;
            // graBack and graPaint are used only by the Edge patterns, which paint into an
            // off-screen bitmap before copying it to the target.
            Bitmap graBack;
            Graphics graPaint;
            Rectangle rcPaint;

            // Any exception thrown while building brushes or painting is caught and dropped at the
            // end. A failure leaves the rectangle partly painted or untouched, and the caller is
            // not told.
            try
            {
                rcPaint = new Rectangle();

                // A pattern needs both colours. With only clrColorFrom set, the else branch fills
                // it solid. With clrColorFrom empty, nothing is painted whatever clrColorTo is.
                if ((clrColorFrom != Color.Empty) && (clrColorTo != Color.Empty))
                {
                    // Simple cases only create brush and leave filling to the shared step at the
                    // end. Compound cases paint their own pieces inline and then set brush to null
                    // so that shared step is skipped.
                    switch (enumFillType)
                    {
                        case enumFillType.Solid:
                            brush = new SolidBrush(clrColorFrom);
                            break;
                        case enumFillType.Horizontal:
                            // The gradient line starts one pixel left of the rectangle.
                            // LinearGradientBrush repeats its colours outside the line, so
                            // starting before rcBack.Left puts the first painted column inside the
                            // span rather than on its tiling boundary.
                            pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                            pt2 = new Point(rcBack.Right, rcBack.Top);
                            brush = new LinearGradientBrush(pt1, pt2, clrColorFrom, clrColorTo);
                            break;
                        case enumFillType.Vertical:
                            // The same one-pixel lead as Horizontal, placed above rcBack.Top for a
                            // top-to-bottom gradient.
                            pt1 = new Point(rcBack.Left, rcBack.Top - 1);
                            pt3 = new Point(rcBack.Left, rcBack.Bottom);
                            brush = new LinearGradientBrush(pt1, pt3, clrColorFrom, clrColorTo);
                            break;
                        case enumFillType.Diagonal:
                            pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                            pt2 = new Point(rcBack.Right, rcBack.Top);
                            // The brush rectangle is shifted left by one pixel and is one pixel
                            // wider. The colours are passed To then From, so ForwardDiagonal puts
                            // clrColorTo at the top-left and clrColorFrom at the bottom-right.
                            brush = new LinearGradientBrush(new Rectangle(pt1,
                                new Size(pt2.X - pt1.X, rcBack.Height)), clrColorTo, clrColorFrom,
                                LinearGradientMode.ForwardDiagonal);
                            break;
                        case enumFillType.ReverseDiagonal:
                            pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                            pt2 = new Point(rcBack.Right, rcBack.Top);
                            // BackwardDiagonal runs from the top-right corner to the bottom-left.
                            // With the same swapped colours, clrColorTo sits at the top-right and
                            // clrColorFrom at the bottom-left.
                            brush = new LinearGradientBrush(new Rectangle(pt1,
                                new Size(pt2.X - pt1.X, rcBack.Height)), clrColorTo, clrColorFrom,
                                LinearGradientMode.BackwardDiagonal);
                            break;
                        // Splits the width at its integer midpoint and paints two mirrored halves,
                        // From to To and then back, so clrColorTo peaks at the centre column. With
                        // Left 0 and Width 100, the left brush runs from x -1 to 50 and fills x 0
                        // to 49, and the right brush runs from 49 to 100 and fills x 50 to 99.
                        case enumFillType.HorizontalBump:
                            pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                            ptCenter = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top);
                            pt2 = new Point(rcBack.Right, rcBack.Top);
                            using (brush = new LinearGradientBrush(pt1, ptCenter, clrColorFrom, clrColorTo))
                            {
                                // The brush was built from the lead point. Moving pt1 back to
                                // rcBack.Left makes the filled rectangle start at the real edge
                                // and end at the centre.
                                pt1.Offset(1, 0);
                                graphics.FillRectangle(brush, new Rectangle(pt1,
                                    new Size(ptCenter.X - pt1.X, rcBack.Height)));
                            }          
                            // The second brush starts one pixel before the centre for the same
                            // lead. The offset is undone before filling, so the halves meet with
                            // no overlap or gap.
                            ptCenter.Offset(-1, 0);
                            using (brush = new LinearGradientBrush(ptCenter, pt2, clrColorTo, clrColorFrom))
                            {
                                ptCenter.Offset(1, 0);
                                graphics.FillRectangle(brush, new Rectangle(ptCenter,
                                    new Size(pt2.X - ptCenter.X, rcBack.Height)));
                            }
                            // The using block disposed the brush but left the variable set.
                            // Clearing it keeps the shared fill at the end from drawing with a
                            // disposed brush, which would throw into the catch.
                            brush = null;
                            break;
                        // Vertical counterpart of HorizontalBump: From to To in the top half and
                        // To to From in the bottom half, split at rcBack.Top + Height / 2. Height
                        // 7 gives a 3-row top half and a 4-row bottom half.
                        case enumFillType.VerticalBump:
                            pt1 = new Point(rcBack.Left, rcBack.Top - 1);
                            ptCenter = new Point(rcBack.Left, rcBack.Top + rcBack.Height / 2);
                            pt3 = new Point(rcBack.Left, rcBack.Bottom);
                            using (brush = new LinearGradientBrush(pt1, ptCenter, clrColorFrom, clrColorTo))
                            {
                                pt1.Offset(0, 1);
                                graphics.FillRectangle(brush, new Rectangle(pt1,
                                    new Size(rcBack.Width, ptCenter.Y - pt1.Y)));
                            }
                            ptCenter.Offset(0, -1);
                            using (brush = new LinearGradientBrush(ptCenter, pt3, clrColorTo, clrColorFrom))
                            {
                                ptCenter.Offset(0, 1);
                                graphics.FillRectangle(brush, new Rectangle(ptCenter,
                                    new Size(rcBack.Width, pt3.Y - ptCenter.Y)));
                            }
                            brush = null;
                            break;
                        // Paints four quadrants, each with a diagonal gradient that has clrColorTo
                        // at the centre point pt4 and clrColorFrom at the outer corner, which
                        // gives a diamond-shaped highlight. The top quadrants pass From, To. The
                        // bottom quadrants pass To, From with the opposite diagonal mode, which
                        // keeps To at the centre in all four.
                        case enumFillType.Diamond:
                            pt1 = new Point(rcBack.Left, rcBack.Top);
                            pt2 = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top);
                            pt3 = new Point(rcBack.Left, rcBack.Top + rcBack.Height / 2);
                            pt4 = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top + rcBack.Height / 2);
                            pt5 = new Point(rcBack.Right, rcBack.Top);
                            pt6 = new Point(rcBack.Right, rcBack.Bottom);
                            // Each brush rectangle is built from a point moved one pixel left and
                            // is one pixel wider. The point is moved back before filling: the same
                            // lead the horizontal gradients use.
                            pt1.Offset(-1, 0);
                            using (brush = new LinearGradientBrush(new Rectangle(pt1,
                                new Size(pt4.X - pt1.X, pt4.Y - pt1.Y)), clrColorFrom, clrColorTo,
                                LinearGradientMode.ForwardDiagonal))
                            {
                                pt1.Offset(1, 0);                               
                                graphics.FillRectangle(brush, new Rectangle(pt1,
                                    new Size(pt4.X - pt1.X, pt4.Y - pt1.Y)));                               
                            }     
                            pt2.Offset(-1, 0);
                            // The top-right quadrant spans from the middle column to rcBack.Right.
                            // It runs down to the middle row, taking its height from pt3.Y -
                            // pt2.Y.
                            using (brush = new LinearGradientBrush(new Rectangle(pt2,
                                new Size(pt5.X - pt2.X, pt3.Y - pt2.Y)), clrColorFrom, clrColorTo,
                                LinearGradientMode.BackwardDiagonal))
                            {
                                pt2.Offset(1, 0);
                                graphics.FillRectangle(brush, new Rectangle(pt2,
                                    new Size(pt5.X - pt2.X, pt3.Y - pt2.Y)));
                            }
                            pt3.Offset(-1, 0);
                            // The bottom quadrants reach rcBack.Bottom through pt6.Y, so on odd
                            // heights they are one row taller than the top ones. For Height 9 the
                            // top quadrants are 4 rows and the bottom ones 5.
                            using (brush = new LinearGradientBrush(new Rectangle(pt3,
                                new Size(pt4.X - pt3.X, pt6.Y - pt3.Y)), clrColorTo, clrColorFrom,
                                LinearGradientMode.BackwardDiagonal))
                            {
                                pt3.Offset(1, 0);
                                graphics.FillRectangle(brush, new Rectangle(pt3,
                                    new Size(pt4.X - pt3.X, pt6.Y - pt3.Y)));
                            }
                            pt4.Offset(-1, 0);
                            using (brush = new LinearGradientBrush(new Rectangle(pt4,
                                new Size(pt5.X - pt4.X, pt6.Y - pt4.Y)), clrColorTo, clrColorFrom,
                                LinearGradientMode.ForwardDiagonal))
                            {
                                pt4.Offset(1, 0);
                                graphics.FillRectangle(brush, new Rectangle(pt4,
                                    new Size(pt5.X - pt4.X, pt6.Y - pt4.Y)));
                            }
                            brush = null;
                            break;
                        // A PathGradientBrush over the rectangle's four corners, with clrColorTo
                        // at its centre point and clrColorFrom at every corner. This shades the
                        // area as four triangles meeting in the middle.
                        case enumFillType.Pyramid:
                            pt1 = new Point(rcBack.Left, rcBack.Top);
                            pt5 = new Point(rcBack.Right, rcBack.Top);
                            pt6 = new Point(rcBack.Right, rcBack.Bottom);
                            pt3 = new Point(rcBack.Left, rcBack.Bottom);
                            using (PathGradientBrush pgbrush = new PathGradientBrush(new Point[]{pt1, pt5, pt6, pt3}))
                            {
                                pgbrush.CenterColor = clrColorTo;
                                // SurroundColors holds one entry per path point, matching the four
                                // corners passed to the brush.
                                pgbrush.SurroundColors = new Color[]{clrColorFrom, clrColorFrom,
                                    clrColorFrom, clrColorFrom};
                                graphics.FillRectangle(pgbrush, rcBack);
                            }
                            brush = null;
                            break;
                        // Builds a 36-point circle around the rectangle's centre and shades it
                        // radially, from clrColorFrom on the rim to clrColorTo in the middle.
                        case enumFillType.Circle:
                            ptCenter = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top + rcBack.Height / 2);
                            // Half the longer side, computed with integer division before it
                            // becomes a float. A width of 101 gives 50, not 50.5.
                            float rx = Math.Max(rcBack.Width, rcBack.Height) / 2;
                            // Scaling by the square root of two makes the circle enclose a square
                            // of the longer side, and so the whole rectangle. A path gradient
                            // paints nothing outside its path, so a smaller radius would leave the
                            // corners unfilled. For 100 by 40, rx goes from 50 to about 70.71,
                            // beyond the corner distance of about 53.85.
                            rx = (float)Math.Sqrt(rx * rx + rx * rx);
                            // Nine points per quarter, 36 in all. SurroundColors needs one colour
                            // per point, so colors has the same length.
                            int iStep = 9;
                            PointF[] pts = new PointF[iStep * 4];
                            Color[] colors = new Color[iStep * 4];
                            // Each pass places one point in each quarter; the later quarters are
                            // the first one turned by 90-degree steps, so the points run clockwise
                            // on screen. ox climbs to rx in nine equal steps and oy is the
                            // matching height on the circle. So i = 8 gives ox = rx and oy = 0,
                            // the point straight right of the centre.
                            for (i = 0; i < iStep; i++)
                            {
                                float ox = (float)(rx / iStep * (i + 1));
                                float oy = (float)Math.Sqrt(rx * rx - ox * ox);
                                pts[i] = new PointF(ptCenter.X + ox, ptCenter.Y - oy);
                                colors[i] = clrColorFrom;
                                pts[i + iStep] = new PointF(ptCenter.X + oy, ptCenter.Y + ox);
                                colors[i + iStep] = clrColorFrom;
                                pts[i + iStep * 2] = new PointF(ptCenter.X - ox, ptCenter.Y + oy);
                                colors[i + iStep * 2] = clrColorFrom;
                                pts[i + iStep * 3] = new PointF(ptCenter.X - oy, ptCenter.Y - ox);
                                colors[i + iStep * 3] = clrColorFrom;
                            }
                            using (PathGradientBrush pgbrush = new PathGradientBrush(pts))
                            {
                                pgbrush.CenterColor = clrColorTo;
                                pgbrush.SurroundColors = colors;
                                graphics.FillRectangle(pgbrush, rcBack);
                            }
                            brush = null;
                            break;
                        // Builds a 36-point ellipse inscribed in the rectangle and shades it from
                        // clrColorFrom on the rim to clrColorTo in the middle. The ellipse leaves
                        // the corners uncovered, so the rectangle is filled solid with
                        // clrColorFrom first.
                        case enumFillType.Ellipse:
                            ptCenter = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top + rcBack.Height / 2);
                            // Both half-axes use integer division before becoming floats, so Width
                            // 81 gives hRadio 40.
                            float hRadio = rcBack.Width / 2;
                            float vRadio = rcBack.Height / 2;
                            iStep = 9;
                            pts = new PointF[iStep * 4];
                            colors = new Color[iStep * 4];
                            // top steps down the vertical half-axis in eight equal parts, from 0
                            // to vRadio inclusive. bottom is the matching horizontal offset from
                            // the ellipse equation, hRadio times the root of one minus (top /
                            // vRadio) squared. For 80 by 40, i = 4 gives top 10 and bottom about
                            // 34.64. The four index formulas store the points so the array runs
                            // clockwise from the top, and each axis end point appears twice.
                            for (i = 0; i < iStep; i++)
                            {
                                float top = (float)(vRadio / (iStep - 1) * i);
                                float bottom = (float)Math.Sqrt(hRadio * hRadio - hRadio * hRadio * (top * top) / (vRadio * vRadio));
                                pts[iStep - i - 1] = new PointF(ptCenter.X + bottom, ptCenter.Y - top);
                                colors[iStep - i - 1] = clrColorFrom;
                                pts[iStep + i] = new PointF(ptCenter.X + bottom, ptCenter.Y + top);
                                colors[iStep + i] = clrColorFrom;
                                pts[iStep * 3 - i - 1] = new PointF(ptCenter.X - bottom, ptCenter.Y + top);
                                colors[iStep * 3 - i - 1] = clrColorFrom;
                                pts[iStep * 3 + i] = new PointF(ptCenter.X - bottom, ptCenter.Y - top);
                                colors[iStep * 3 + i] = clrColorFrom;
                            }                            
                            // The solid pass must come before the path gradient, which paints only
                            // inside the ellipse; the corners therefore show clrColorFrom.
                            using (brush = new SolidBrush(clrColorFrom))
                            using (PathGradientBrush pgbrush = new PathGradientBrush(pts))
                            {
                                pgbrush.CenterColor = clrColorTo;
                                pgbrush.SurroundColors = colors;
                                graphics.FillRectangle(brush, rcBack);
                                graphics.FillRectangle(pgbrush, rcBack);
                            }
                            brush = null;
                            break;
                        // Draws into an off-screen bitmap and then copies that bitmap to the
                        // target. The rectangle's corners are converted from page to device units,
                        // so the bitmap is sized in device pixels; with an identity transform this
                        // is simply rcBack's size.
                        case enumFillType.HorizontalEdge:
                            Point[] ptsHorzCorners = new Point[]{rcBack.Location, 
                                    new Point(rcBack.Right, rcBack.Bottom)};
                            graphics.TransformPoints(CoordinateSpace.Device, 
                                CoordinateSpace.Page, ptsHorzCorners);
                            Size szHorzBitmap = new Size(ptsHorzCorners[1].X - ptsHorzCorners[0].X, 
                                ptsHorzCorners[1].Y - ptsHorzCorners[0].Y);
                            // The bitmap takes its resolution from the target Graphics. Inside it,
                            // everything is painted from the origin, and rcBack's offset is
                            // applied only when the bitmap is copied out.
                            graBack = new Bitmap(szHorzBitmap.Width, szHorzBitmap.Height, graphics);
                            graPaint = Graphics.FromImage(graBack);
                            rcPaint = new Rectangle(0, 0, rcBack.Width, rcBack.Height);
                            pt1 = new Point(0, 0);
                            pt2 = new Point(rcBack.Width, 0);
                            // First pass: a plain From-to-To gradient across the full width.
                            brush = new LinearGradientBrush(pt1, pt2, clrColorFrom, clrColorTo);
                            graPaint.FillRectangle(brush, rcPaint);
                            brush.Dispose();
                            // The second pass starts a third of the way across. For Width 90, i is
                            // 31. Widths of 4 or less skip it and keep the plain gradient.
                            i = rcBack.Width / 3 + 1;
                            if (rcBack.Width > 4)
                            {
                                // Reads back the colour the first pass left at column i. It then
                                // repaints from i to the right edge, fading from clrColorTo back
                                // to that colour, which makes a sharp step to clrColorTo at the
                                // one-third mark.
                                Color clrFillTo = graBack.GetPixel(i, 0);
                                pt1 = new Point(i, 0);
                                pt2 = new Point(rcPaint.Width, 0);
                                brush = new LinearGradientBrush(pt1, pt2, clrColorTo, clrFillTo);
                                graPaint.FillRectangle(brush, new Rectangle(i, 0,
                                    rcPaint.Width - i, rcPaint.Height));
                                brush.Dispose();
                            }
                            // DrawImageUnscaled places the bitmap at rcBack's location at its own
                            // pixel size, without stretching it to rcBack.
                            graphics.DrawImageUnscaled(graBack, 
                                rcBack.X, rcBack.Y);
                            graPaint.Dispose();
                            graBack.Dispose();
                            brush = null;
                            break;
                        // The same two-pass scheme as HorizontalEdge, turned vertical.
                        case enumFillType.VerticalEdge:
                            Point[] ptsVertCorners = new Point[]{rcBack.Location, 
                                    new Point(rcBack.Right, rcBack.Bottom)};
                            graphics.TransformPoints(CoordinateSpace.Device, 
                                CoordinateSpace.Page, ptsVertCorners);
                            Size szVertBitmap = new Size(ptsVertCorners[1].X - ptsVertCorners[0].X, 
                                ptsVertCorners[1].Y - ptsVertCorners[0].Y);
                            graBack = new Bitmap(szVertBitmap.Width, szVertBitmap.Height, graphics);
                            graPaint = Graphics.FromImage(graBack);
                            rcPaint = new Rectangle(0, 0, rcBack.Width, rcBack.Height);
                            pt1 = new Point(0, 0);
                            pt2 = new Point(0, rcBack.Height);
                            brush = new LinearGradientBrush(pt1, pt2, clrColorFrom, clrColorTo);
                            graPaint.FillRectangle(brush, rcPaint);
                            brush.Dispose();
                            // The step row is Height / 3 + 2, so Height 30 gives row 12. Heights
                            // of 4 or less keep the plain first pass.
                            i = rcBack.Height / 3 + 2;
                            if (rcBack.Height > 4)
                            {
                                // Samples the colour at the step row in the first column; the
                                // second gradient fades from clrColorTo back to this colour at the
                                // bottom.
                                Color clrFillTo = graBack.GetPixel(0, i);
                                pt1 = new Point(0, i);
                                pt2 = new Point(0, rcPaint.Height);
                                brush = new LinearGradientBrush(pt1, pt2, clrColorTo, clrFillTo);
                                graPaint.FillRectangle(brush, new Rectangle(0, i,
                                    rcPaint.Width, rcPaint.Height - i));
                                brush.Dispose();
                            }
                            graphics.DrawImageUnscaled(graBack, 
                                rcBack.X, rcBack.Y);
                            graPaint.Dispose();
                            graBack.Dispose();
                            brush = null;
                            break;
                    }
                }
                else if (clrColorFrom != Color.Empty)
                {
                    // Only clrColorFrom given: a plain solid fill, whatever enumFillType says.
                    brush = new SolidBrush(clrColorFrom);
                }

                // Shared fill for the simple cases and for the solid fallback. Compound cases have
                // already painted and left brush null.
                if (brush != null)
                {
					graphics.FillRectangle(brush, rcBack);
                    brush.Dispose();
                }
            }
            catch (Exception) { }
        }

        /*------------------------------------------------------------------------------------*/
        /// <summary>
        /// Draw the background color or gradient on Graphics
        /// </summary>
        /// <param name="graphics">graphics object</param>
        /// <param name="rcBack">background rectangle</param>
        /// <param name="clrColorFrom">Gradient Color From</param>
        /// <param name="clrColorMiddle">Gradient Color Middle</param>
        /// <param name="clrColorTo">Gradient Color To</param>
        /// <param name="enumFillType">FillMode</param>
        /*------------------------------------------------------------------------------------*/
        public static void DrawBackground(Graphics graphics, Rectangle rcBack, 
            Color clrColorFrom, Color clrColorMiddle, Color clrColorTo, enumFillType enumFillType)
        {
            Brush brush = null;
            Point pt1, pt2, pt3, pt4, pt5, pt6, ptCenter;
            // rcStart and rcEnd start as copies of rcBack. Horizontal and Vertical narrow them into the
            // leading and trailing bands.
            Rectangle rcStart = rcBack, rcEnd = rcBack;
            int nStartLength = 0, nEndLength = 0;

            try
            {
                // A zero width or height paints nothing, and the two-colour fallback is skipped as
                // well.
                if (rcBack.Width != 0 && rcBack.Height != 0)
                {
                    // A three-stop pattern needs all three colours. If clrColorFrom is set but
                    // another colour is empty, the call goes to the two-colour overload with
                    // clrColorFrom and clrColorTo. That overload gives a solid clrColorFrom fill
                    // when clrColorTo is the empty one.
                    if ((clrColorFrom != Color.Empty) && (clrColorTo != Color.Empty) 
                        && (clrColorMiddle != Color.Empty))
                    {
                        switch (enumFillType)
                        {
                            case enumFillType.Solid:
                                brush = new SolidBrush(clrColorFrom);
                                break;
                            case enumFillType.Horizontal:
                                // Fills the whole rectangle with clrColorMiddle, then paints a
                                // band a fifth of the width at each end with a gradient into or
                                // out of the middle colour; the right band is one pixel wider. For
                                // Left 0 and Width 100, rcStart covers x 0 to 19 with From to Middle,
                                // rcEnd covers x 79 to 99 with Middle to To, and x 20 to 78 stay
                                // flat.
                                nStartLength = nEndLength = rcBack.Width / 5;
                                rcStart.Width = nStartLength;
                                rcEnd.Width =  nEndLength + 1;
                                rcEnd.X = rcBack.Right - rcEnd.Width;
                                // If the two bands would leave no room for a middle, the
                                // two-colour Horizontal gradient is drawn instead.
                                if (rcBack.Width > nStartLength + nEndLength)
                                {
                                    brush = new SolidBrush(clrColorMiddle);
                                    // The flat middle must be painted before the bands, so that
                                    // the bands overwrite its ends.
                                    graphics.FillRectangle(brush, rcBack);
                                    brush.Dispose();
                                    pt1 = new Point(rcStart.Left - 1, rcStart.Top);
                                    pt2 = new Point(rcStart.Right, rcStart.Top);
                                    using (brush = new LinearGradientBrush(pt1, pt2, clrColorFrom, clrColorMiddle))
                                    {
                                        graphics.FillRectangle(brush, rcStart);
                                    }
                                    pt1 = new Point(rcEnd.Left - 1, rcEnd.Top);
                                    pt2 = new Point(rcEnd.Right, rcEnd.Top);
                                    using (brush = new LinearGradientBrush(pt1, pt2, clrColorMiddle, clrColorTo))
                                    {
                                        graphics.FillRectangle(brush, rcEnd);
                                    }
                                }
                                else
                                {
                                    DrawBackground(graphics, rcBack, clrColorFrom, clrColorTo, enumFillType);
                                }
                                break;
                            case enumFillType.Vertical:
                                // Vertical counterpart: a band of Height / 5 rows at the top, a
                                // band one row taller at the bottom, and clrColorMiddle between
                                // them.
                                nStartLength = nEndLength = rcBack.Height / 5;
                                rcStart.Height = nStartLength;
                                rcEnd.Height = nEndLength + 1;
                                rcEnd.Y = rcBack.Bottom - rcEnd.Height;
                                if (rcBack.Height > nStartLength + nEndLength)
                                {
                                    brush = new SolidBrush(clrColorMiddle);
                                    using (brush)
                                    {
                                        graphics.FillRectangle(brush, rcBack);
                                    }
                                    pt1 = new Point(rcStart.Left, rcStart.Top - 1);
                                    pt3 = new Point(rcStart.Left, rcStart.Bottom);
                                    using (brush = new LinearGradientBrush(pt1, pt3, clrColorFrom, clrColorMiddle))
                                    {
                                        graphics.FillRectangle(brush, rcStart);
                                    }
                                    pt1 = new Point(rcEnd.Left, rcEnd.Top - 1);
                                    pt3 = new Point(rcEnd.Left, rcEnd.Bottom);
                                    using (brush = new LinearGradientBrush(pt1, pt3, clrColorMiddle, clrColorTo))
                                    {
                                        graphics.FillRectangle(brush, rcEnd);
                                    }
                                }
                                else
                                {
                                    DrawBackground(graphics, rcBack, clrColorFrom, clrColorTo, enumFillType);
                                }
                                break;
                            // A single diagonal brush whose ColorBlend replaces the two
                            // constructor colours. clrColorFrom is at both corners, clrColorMiddle
                            // at 30% and 70%, and clrColorTo on the middle diagonal at 50%, so the
                            // band is symmetric.
                            case enumFillType.Diagonal:
                                pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                                pt2 = new Point(rcBack.Right, rcBack.Top);
                                using (brush = new LinearGradientBrush(new Rectangle(pt1,
                                    new Size(pt2.X - pt1.X, rcBack.Height)), clrColorFrom, clrColorTo,
                                    LinearGradientMode.ForwardDiagonal))
                                {
                                    // ColorBlend needs Colors and Positions of equal length, with
                                    // positions rising from 0 to 1.
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo, clrColorMiddle, clrColorFrom};
                                    blend.Positions = new float[]{0f, 0.3f, 0.5f, 0.7f,1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    graphics.FillRectangle(brush, rcBack);
                                }
                                break;
                            // The same symmetric five-stop blend as Diagonal, laid along the
                            // top-right to bottom-left diagonal.
                            case enumFillType.ReverseDiagonal:
                                pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                                pt2 = new Point(rcBack.Right, rcBack.Top);
                                using (brush = new LinearGradientBrush(new Rectangle(pt1,
                                    new Size(pt2.X - pt1.X, rcBack.Height)), clrColorFrom, clrColorTo,
                                    LinearGradientMode.BackwardDiagonal))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo, clrColorMiddle, clrColorFrom};
                                    blend.Positions = new float[]{0f, 0.3f, 0.5f, 0.7f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    graphics.FillRectangle(brush, rcBack);
                                }
                                break;
                            // Same split as the two-colour bump. In the left half the blend ramps
                            // clrColorFrom to clrColorMiddle over the first 40%, reaches
                            // clrColorTo at 60% and holds it to the centre. The right half mirrors
                            // that, holding clrColorTo for 40% and ending at clrColorFrom. On a
                            // width of 100 each half is 50 wide, so the flat clrColorTo centre
                            // spans about 40 pixels.
                            case enumFillType.HorizontalBump:
                                pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                                ptCenter = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top);
                                pt2 = new Point(rcBack.Right, rcBack.Top);
                                using (brush = new LinearGradientBrush(pt1, ptCenter, clrColorFrom, clrColorTo))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo, clrColorTo};
                                    blend.Positions = new float[]{0f, 0.4f, 0.6f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    pt1.Offset(1, 0);
                                    graphics.FillRectangle(brush, new Rectangle(pt1,
                                        new Size(ptCenter.X - pt1.X, rcBack.Height)));
                                }
                                ptCenter.Offset(-1, 0);
                                using (brush = new LinearGradientBrush(ptCenter, pt2, clrColorTo, clrColorFrom))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorTo, clrColorTo, 
                                            clrColorMiddle, clrColorFrom};
                                    blend.Positions = new float[]{0f, 0.4f, 0.6f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    ptCenter.Offset(1, 0);
                                    graphics.FillRectangle(brush, new Rectangle(ptCenter,
                                        new Size(pt2.X - ptCenter.X, rcBack.Height)));
                                }
                                break;
                            // Vertical version of the three-colour bump, with the same stops in
                            // each half.
                            case enumFillType.VerticalBump:
                                pt1 = new Point(rcBack.Left, rcBack.Top - 1);
                                ptCenter = new Point(rcBack.Left, rcBack.Top + rcBack.Height / 2);
                                pt3 = new Point(rcBack.Left, rcBack.Bottom);
                                using (brush = new LinearGradientBrush(pt1, ptCenter, clrColorFrom, clrColorTo))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo, clrColorTo};
                                    blend.Positions = new float[]{0f, 0.4f, 0.6f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    pt1.Offset(0, 1);
                                    graphics.FillRectangle(brush, new Rectangle(pt1,
                                        new Size(rcBack.Width, ptCenter.Y - pt1.Y)));
                                }
                                ptCenter.Offset(0, -1);
                                using (brush = new LinearGradientBrush(ptCenter, pt3, clrColorTo, clrColorFrom))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorTo, clrColorTo, 
                                            clrColorMiddle, clrColorFrom};
                                    blend.Positions = new float[]{0f, 0.4f, 0.6f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    ptCenter.Offset(0, 1);
                                    graphics.FillRectangle(brush, new Rectangle(ptCenter,
                                        new Size(rcBack.Width, pt3.Y - ptCenter.Y)));
                                }
                                break;
                            // Same four-quadrant layout as the two-colour Diamond. The top
                            // quadrants hold clrColorFrom for the first 10% from the corner, pass
                            // clrColorMiddle at 30% and reach clrColorTo at 60%. The bottom
                            // quadrants start at the centre: they hold clrColorTo to 40%, pass
                            // clrColorMiddle at 60% and reach clrColorFrom at 90%.
                            case enumFillType.Diamond:
                                pt1 = new Point(rcBack.Left, rcBack.Top);
                                pt2 = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top);
                                pt3 = new Point(rcBack.Left, rcBack.Top + rcBack.Height / 2);
                                pt4 = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top + rcBack.Height / 2);
                                pt5 = new Point(rcBack.Right, rcBack.Top);
                                pt6 = new Point(rcBack.Right, rcBack.Bottom);
                                pt1.Offset(-1, 0);
                                using (brush = new LinearGradientBrush(new Rectangle(pt1,
                                    new Size(pt4.X - pt1.X, pt4.Y - pt1.Y)), clrColorFrom, clrColorTo,
                                    LinearGradientMode.ForwardDiagonal))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorFrom, 
                                            clrColorMiddle, clrColorTo, clrColorTo};
                                    blend.Positions = new float[]{0f, 0.1f, 0.3f, 0.6f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    pt1.Offset(1, 0);
                                    graphics.FillRectangle(brush, new Rectangle(pt1,
                                        new Size(pt4.X - pt1.X, pt4.Y - pt1.Y)));
                                }
                                pt2.Offset(-1, 0);
                                using (brush = new LinearGradientBrush(new Rectangle(pt2,
                                    new Size(pt5.X - pt2.X, pt3.Y - pt2.Y)), clrColorFrom, clrColorTo,
                                    LinearGradientMode.BackwardDiagonal))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorFrom, 
                                            clrColorMiddle, clrColorTo, clrColorTo};
                                    blend.Positions = new float[]{0f, 0.1f, 0.3f, 0.6f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    pt2.Offset(1, 0);
                                    graphics.FillRectangle(brush, new Rectangle(pt2,
                                        new Size(pt5.X - pt2.X, pt3.Y - pt2.Y)));
                                }
                                pt3.Offset(-1, 0);
                                using (brush = new LinearGradientBrush(new Rectangle(pt3,
                                    new Size(pt4.X - pt3.X, pt6.Y - pt3.Y)), clrColorTo, clrColorFrom,
                                    LinearGradientMode.BackwardDiagonal))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorTo, clrColorTo, 
                                            clrColorMiddle, clrColorFrom, clrColorFrom};
                                    blend.Positions = new float[]{0f, 0.4f, 0.6f, 0.9f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    pt3.Offset(1, 0);
                                    graphics.FillRectangle(brush, new Rectangle(pt3,
                                        new Size(pt4.X - pt3.X, pt6.Y - pt3.Y)));
                                }
                                pt4.Offset(-1, 0);
                                using (brush = new LinearGradientBrush(new Rectangle(pt4,
                                    new Size(pt5.X - pt4.X, pt6.Y - pt4.Y)), clrColorTo, clrColorFrom,
                                    LinearGradientMode.ForwardDiagonal))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorTo, clrColorTo, 
                                            clrColorMiddle, clrColorFrom, clrColorFrom};
                                    blend.Positions = new float[]{0f, 0.4f, 0.6f, 0.9f, 1f};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    pt4.Offset(1, 0);
                                    graphics.FillRectangle(brush, new Rectangle(pt4,
                                        new Size(pt5.X - pt4.X, pt6.Y - pt4.Y)));
                                }
                                break;
                            // Pyramid with a three-stop blend. For a path gradient, blend
                            // positions run from the path boundary at 0 to the centre point at 1,
                            // so clrColorMiddle lies halfway in.
                            case enumFillType.Pyramid:
                                pt1 = new Point(rcBack.Left, rcBack.Top);
                                pt5 = new Point(rcBack.Right, rcBack.Top);                                                          
                                pt6 = new Point(rcBack.Right, rcBack.Bottom);
                                pt3 = new Point(rcBack.Left, rcBack.Bottom);
                                using (PathGradientBrush pgbrush = new PathGradientBrush(new Point[]{pt1, pt5, pt6, pt3}))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo};
                                    blend.Positions = new float[]{0, 0.5f, 1};
                                    pgbrush.InterpolationColors = blend;
                                    pgbrush.CenterColor = clrColorTo;                                   
                                    pgbrush.SurroundColors = new Color[]{clrColorFrom,
                                        clrColorFrom, clrColorFrom, clrColorFrom};
                                    graphics.FillRectangle(pgbrush, rcBack);
                                }
                                break;
                            // The same enclosing 36-point circle as in the two-colour version.
                            case enumFillType.Circle:
                                ptCenter = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top + rcBack.Height / 2);
                                float rx = Math.Max(rcBack.Width, rcBack.Height) / 2;
                                rx = (float)Math.Sqrt(rx * rx + rx * rx);
                                int iStep = 9;
                                PointF[] pts = new PointF[iStep * 4];
                                Color[] colors = new Color[iStep * 4];
                                for (int i = 0; i < iStep; i++)
                                {
                                    float ox = (float)(rx / iStep * (i + 1));
                                    float oy = (float)Math.Sqrt(rx * rx - ox * ox);
                                    pts[i] = new PointF(ptCenter.X + ox, ptCenter.Y - oy);
                                    colors[i] = clrColorFrom;
                                    pts[i + iStep] = new PointF(ptCenter.X + oy, ptCenter.Y + ox);
                                    colors[i + iStep] = clrColorFrom;
                                    pts[i + iStep * 2] = new PointF(ptCenter.X - ox, ptCenter.Y + oy);
                                    colors[i + iStep * 2] = clrColorFrom;
                                    pts[i + iStep * 3] = new PointF(ptCenter.X - oy, ptCenter.Y - ox);
                                    colors[i + iStep * 3] = clrColorFrom;
                                }
                                using (PathGradientBrush pgbrush = new PathGradientBrush(pts))
                                {
                                    // Keeps clrColorFrom over the outer fifth, passes
                                    // clrColorMiddle halfway in and ends at clrColorTo in the
                                    // centre.
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorFrom,
                                            clrColorMiddle, clrColorTo};
                                    blend.Positions = new float[]{0, 0.2f, 0.5f, 1};
                                    pgbrush.InterpolationColors = blend;
                                    pgbrush.CenterColor = clrColorTo;
                                    pgbrush.SurroundColors = colors;
                                    graphics.FillRectangle(pgbrush, rcBack);
                                }
                                break;
                            // The same inscribed ellipse as in the two-colour version. As there,
                            // the solid clrColorFrom pass covers the corners outside it.
                            case enumFillType.Ellipse:
                                ptCenter = new Point(rcBack.Left + rcBack.Width / 2, rcBack.Top + rcBack.Height / 2);
                                float hRadio = rcBack.Width / 2;
                                float vRadio = rcBack.Height / 2;
                                iStep = 9;
                                pts = new PointF[iStep * 4];
                                colors = new Color[iStep * 4];
                                int j;
                                for (j = 0; j < iStep; j++)
                                {
                                    float top = (float)(vRadio / (iStep - 1) * j);
                                    float bottom = (float)Math.Sqrt(hRadio * hRadio - hRadio * hRadio * (top * top) / (vRadio * vRadio));
                                    pts[iStep - j - 1] = new PointF(ptCenter.X + bottom, ptCenter.Y - top);
                                    colors[iStep - j - 1] = clrColorFrom;
                                    pts[iStep + j] = new PointF(ptCenter.X + bottom, ptCenter.Y + top);
                                    colors[iStep + j] = clrColorFrom;
                                    pts[iStep * 3 - j - 1] = new PointF(ptCenter.X - bottom, ptCenter.Y + top);
                                    colors[iStep * 3 - j - 1] = clrColorFrom;
                                    pts[iStep * 3 + j] = new PointF(ptCenter.X - bottom, ptCenter.Y - top);
                                    colors[iStep * 3 + j] = clrColorFrom;
                                }
                                using (Brush fromBrush = new SolidBrush(clrColorFrom))
                                using (PathGradientBrush pgbrush = new PathGradientBrush(pts))
                                {
                                    // clrColorFrom covers the outer tenth, clrColorMiddle lies
                                    // halfway in and clrColorTo is at the centre.
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorFrom,
                                            clrColorMiddle, clrColorTo};
                                    blend.Positions = new float[]{0, 0.1f, 0.5f, 1};
                                    pgbrush.InterpolationColors = blend;
                                    pgbrush.CenterColor = clrColorTo;
                                    pgbrush.SurroundColors = colors;
                                    graphics.FillRectangle(fromBrush, rcBack);
                                    graphics.FillRectangle(pgbrush, rcBack);
                                }
                                break;
                            // Unlike the two-colour version, this draws no bitmap. It is a
                            // left-to-right gradient with the three colours at 0, 50% and 100%;
                            // the blend replaces the constructor's two colours.
                            case enumFillType.HorizontalEdge:
                                pt1 = new Point(rcBack.Left - 1, rcBack.Top);
                                pt2 = new Point(rcBack.Right, rcBack.Top);
                                using (brush = new LinearGradientBrush(pt1, pt2, clrColorFrom, clrColorMiddle))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo};
                                    blend.Positions = new float[]{0, 0.5f, 1};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    graphics.FillRectangle(brush, rcBack);
                                }
                                break;
                            // Top-to-bottom version of HorizontalEdge, with the same three evenly
                            // spaced stops.
                            case enumFillType.VerticalEdge:
                                pt1 = new Point(rcBack.Left, rcBack.Top - 1);
                                pt3 = new Point(rcBack.Left, rcBack.Bottom);
                                using (brush = new LinearGradientBrush(pt1, pt3, clrColorFrom, clrColorMiddle))
                                {
                                    ColorBlend blend = new ColorBlend();
                                    blend.Colors = new Color[]{clrColorFrom, clrColorMiddle, 
                                            clrColorTo};
                                    blend.Positions = new float[]{0, 0.5f, 1};
                                    ((LinearGradientBrush)brush).InterpolationColors = blend;
                                    graphics.FillRectangle(brush, rcBack);
                                }
                                break;
                        }
                    }
                    else if (clrColorFrom != Color.Empty)
                    {
                        DrawBackground(graphics, rcBack, clrColorFrom, clrColorTo, enumFillType);                                                
                    }
                }
            }
            catch (Exception) { }
        }

        #endregion

        #region PaintBorderArea
        /*------------------------------------------------------------------------------------*/
        /// <summary>
        /// Paint background and Border Area
        /// </summary>
        /// <param name="graphics">graphics object</param>
        /// <param name="rcRect">background rectangle</param>
        /*------------------------------------------------------------------------------------*/
        public static void PaintBorderArea(Graphics graphics, Rectangle rcRect, 
            Color clrColorFrom, Color clrColorTo, enumFillType enumFillType, 
            Color clrBorderColor, enumBorderType enumBorder)
        {            
            // RoundedEdge keeps three pixels at each corner out of the clip while an inset
            // background is painted, and draws no border line, so clrBorderColor goes unused in
            // that branch. Every other border type paints the full background first and then draws
            // the border over it.
            if (enumBorder == enumBorderType.RoundedEdge)
            {
                // The eight rectangles form an L of three pixels at each corner. For a rectangle
                // at 0,0 sized 10 by 6, the top-left L covers (0,0), (1,0) and (0,1), and the
                // bottom-right L covers (8,5), (9,5) and (9,4).
                Region rgExclude = new Region(new Rectangle(rcRect.Left, 
                    rcRect.Top, 2, 1));
                rgExclude.Union(new Rectangle(rcRect.Left, 
                    rcRect.Top, 1, 2));
                rgExclude.Union(new Rectangle(rcRect.Right - 2, 
                    rcRect.Top, 2, 1));
                rgExclude.Union(new Rectangle(rcRect.Right - 1, 
                    rcRect.Top, 1, 2));
                rgExclude.Union(new Rectangle(rcRect.Left, 
                    rcRect.Bottom - 1, 2, 1));
                rgExclude.Union(new Rectangle(rcRect.Left, 
                    rcRect.Bottom - 2, 1, 2));
                rgExclude.Union(new Rectangle(rcRect.Right - 2, 
                    rcRect.Bottom - 1, 2, 1));
                rgExclude.Union(new Rectangle(rcRect.Right - 1, 
                    rcRect.Bottom - 2, 1, 2));

                if (rgExclude != null)
                {
                    Rectangle rcTemp = rcRect;
                    // The corners are trimmed to the current clip first, so the later union adds
                    // back only pixels that were already in the clip, and the clip after the call
                    // equals the one before.
                    using (Region rgClip = graphics.Clip)
                        rgExclude.Intersect(rgClip);
                    graphics.ExcludeClip(rgExclude);
                    // The background is drawn one pixel inside rcRect on every side.
                    rcTemp.Inflate(-1, -1);
                    DrawBackground(graphics, rcTemp, clrColorFrom, clrColorTo, enumFillType);
                    // Adding the corner pixels back gives the caller its clip for whatever is
                    // painted next.
                    graphics.SetClip(rgExclude, CombineMode.Union);
                }
                rgExclude.Dispose();               
            }
            else
            {
                // The border is drawn last, so it sits on top of the background's outer pixels.
                DrawBackground(graphics, rcRect, clrColorFrom, 
                    clrColorTo, enumFillType);
                DrawBorder(graphics, enumBorder, clrBorderColor, rcRect);
            }
        }
        #endregion

        #region FillRegion
        /*------------------------------------------------------------------------------------*/
        /// <summary>
        /// Fill Region
        /// </summary>
        /// <param name="graphics">Graphics object</param>
        /// <param name="clrColorFrom">Gradient Color From</param>
        /// <param name="clrColorTo">Gradient Color To</param>
        /// <param name="nFillType">Gradient Direction</param>
        /// <param name="rcRegion">Region Rectangle</param>
        /// <param name="rgArea">Region to fill</param>
        /*------------------------------------------------------------------------------------*/
        public static void FillRegion(Graphics graphics, Color clrColorFrom,
            Color clrColorTo, enumFillType nFillType, Rectangle rcRegion, 
            Region rgArea)
        {
            Brush brush = null;
            GraphicsState gs = null;

            // Same colour rules as DrawBackground: both colours give a pattern, clrColorFrom alone
            // gives a solid fill, and an empty clrColorFrom paints nothing. rcRegion sets only the
            // gradient geometry, while rgArea decides which pixels are painted. There is no try
            // block here, so exceptions reach the caller.
            if ((clrColorFrom != Color.Empty) && (clrColorTo != Color.Empty))
            {
                // Simple cases leave their brush for the FillRegion call at the end. Compound
                // cases save the graphics state, replace the clip with rgArea, fill rectangles
                // sized from rcRegion and restore the state. Because the clip is replaced rather
                // than intersected, the caller's earlier clip does not limit those fills.
                switch (nFillType)
                {
                    case enumFillType.Solid:
                        brush = new SolidBrush(clrColorFrom);
                        break;
                    case enumFillType.Horizontal:
                        // The same one-pixel lead before the left edge as in DrawBackground. The
                        // brush is sized from rcRegion, so where rgArea reaches beyond it the
                        // gradient repeats.
                        Point ptHorzStart = new Point(rcRegion.Left - 1, rcRegion.Top);
                        Point ptHorzEnd = new Point(rcRegion.Right, rcRegion.Top);
                        brush = new LinearGradientBrush(ptHorzStart, ptHorzEnd, clrColorFrom, clrColorTo);
                        break;
                    case enumFillType.Vertical:
                        Point ptVertStart = new Point(rcRegion.Left, rcRegion.Top - 1);
                        Point ptVertEnd = new Point(rcRegion.Left, rcRegion.Bottom);
                        brush = new LinearGradientBrush(ptVertStart, ptVertEnd, clrColorFrom, clrColorTo);
                        break;
                    case enumFillType.Diagonal:
                        // The colours are passed To then From, as in DrawBackground, so clrColorTo
                        // is at the top-left.
                        Point ptDiagStart = new Point(rcRegion.Left - 1, rcRegion.Top);
                        Point ptDiagEnd = new Point(rcRegion.Right, rcRegion.Top);
                        brush = new LinearGradientBrush(new Rectangle(ptDiagStart,
                            new Size(ptDiagEnd.X - ptDiagStart.X, rcRegion.Height)), clrColorTo, clrColorFrom,
                            LinearGradientMode.ForwardDiagonal);
                        break;
                    case enumFillType.ReverseDiagonal:
                        Point ptRevDiagStart = new Point(rcRegion.Left - 1, rcRegion.Top);
                        Point ptRevDiagEnd = new Point(rcRegion.Right, rcRegion.Top);
                        brush = new LinearGradientBrush(new Rectangle(ptRevDiagStart,
                            new Size(ptRevDiagEnd.X - ptRevDiagStart.X, rcRegion.Height)), clrColorTo, clrColorFrom,
                            LinearGradientMode.BackwardDiagonal);
                        break;
                    // Two mirrored half-width gradients that meet at the centre column, painted
                    // through a clip of rgArea.
                    case enumFillType.HorizontalBump:
                        Point ptHorzBumpStart = new Point(rcRegion.Left - 1, rcRegion.Top);
                        Point ptHorzBumpMiddle = new Point(rcRegion.Left + rcRegion.Width / 2, rcRegion.Top);
                        Point ptHorzBumpEnd = new Point(rcRegion.Right, rcRegion.Top);
                        // Saving the state before SetClip lets Restore bring back the caller's
                        // clip exactly.
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        using (brush = new LinearGradientBrush(ptHorzBumpStart, ptHorzBumpMiddle, clrColorFrom, clrColorTo))
                        {
                            ptHorzBumpStart.Offset(1, 0);
                            graphics.FillRectangle(brush, new Rectangle(ptHorzBumpStart,
                                new Size(ptHorzBumpMiddle.X - ptHorzBumpStart.X, rcRegion.Height)));
                        }
                        ptHorzBumpMiddle.Offset(-1, 0);
                        using (brush = new LinearGradientBrush(ptHorzBumpMiddle, ptHorzBumpEnd, clrColorTo, clrColorFrom))
                        {
                            ptHorzBumpMiddle.Offset(1, 0);
                            graphics.FillRectangle(brush, new Rectangle(ptHorzBumpMiddle,
                                new Size(ptHorzBumpEnd.X - ptHorzBumpMiddle.X, rcRegion.Height)));
                        }
                        // Restore must run before the case ends, or the caller's Graphics would
                        // keep rgArea as its clip.
                        graphics.Restore(gs);
                        brush = null;
                        break;
                    // Splits at the middle row; otherwise the same as HorizontalBump.
                    case enumFillType.VerticalBump:
                        Point ptVertBumpStart = new Point(rcRegion.Left, rcRegion.Top - 1);
                        Point ptVertBumpMiddle = new Point(rcRegion.Left, rcRegion.Top + rcRegion.Height / 2);
                        Point ptVertBumpEnd = new Point(rcRegion.Left, rcRegion.Bottom);
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        using (brush = new LinearGradientBrush(ptVertBumpStart, ptVertBumpMiddle, clrColorFrom, clrColorTo))
                        {
                            ptVertBumpStart.Offset(0, 1);
                            graphics.FillRectangle(brush, new Rectangle(ptVertBumpStart,
                                new Size(rcRegion.Width, ptVertBumpMiddle.Y - ptVertBumpStart.Y)));
                        }
                        ptVertBumpMiddle.Offset(0, -1);
                        using (brush = new LinearGradientBrush(ptVertBumpMiddle, ptVertBumpEnd, clrColorTo, clrColorFrom))
                        {
                            ptVertBumpMiddle.Offset(0, 1);
                            graphics.FillRectangle(brush, new Rectangle(ptVertBumpMiddle,
                                new Size(rcRegion.Width, ptVertBumpEnd.Y - ptVertBumpMiddle.Y)));
                        }
                        graphics.Restore(gs);
                        brush = null;
                        break;
                    // Four diagonal quadrant gradients that meet in clrColorTo at the centre, as
                    // in DrawBackground, but clipped to rgArea.
                    case enumFillType.Diamond:
                        Point ptTopLeft = new Point(rcRegion.Left, rcRegion.Top);
                        Point ptTopMiddle = new Point(rcRegion.Left + rcRegion.Width / 2, rcRegion.Top);
                        Point ptMiddleLeft = new Point(rcRegion.Left, rcRegion.Top + rcRegion.Height / 2);
                        Point ptMiddle = new Point(rcRegion.Left + rcRegion.Width / 2, rcRegion.Top + rcRegion.Height / 2);
                        Point ptTopRight = new Point(rcRegion.Right, rcRegion.Top);
                        Point ptBottomRight = new Point(rcRegion.Right, rcRegion.Bottom);
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        ptTopLeft.Offset(-1, 0);
                        using (brush = new LinearGradientBrush(new Rectangle(ptTopLeft,
                            new Size(ptMiddle.X - ptTopLeft.X, ptMiddle.Y - ptTopLeft.Y)), clrColorFrom, clrColorTo,
                            LinearGradientMode.ForwardDiagonal))
                        {
                            ptTopLeft.Offset(1, 0);
                            graphics.FillRectangle(brush, new Rectangle(ptTopLeft,
                                new Size(ptMiddle.X - ptTopLeft.X, ptMiddle.Y - ptTopLeft.Y)));
                        }
                        ptTopMiddle.Offset(-1, 0);
                        using (brush = new LinearGradientBrush(new Rectangle(ptTopMiddle,
                            new Size(ptTopRight.X - ptTopMiddle.X, ptMiddleLeft.Y - ptTopMiddle.Y)), clrColorFrom, clrColorTo,
                            LinearGradientMode.BackwardDiagonal))
                        {
                            ptTopMiddle.Offset(1, 0);
                            graphics.FillRectangle(brush, new Rectangle(ptTopMiddle,
                                new Size(ptTopRight.X - ptTopMiddle.X, ptMiddleLeft.Y - ptTopMiddle.Y)));
                        }
                        ptMiddleLeft.Offset(-1, 0);
                        using (brush = new LinearGradientBrush(new Rectangle(ptMiddleLeft,
                            new Size(ptMiddle.X - ptMiddleLeft.X, ptBottomRight.Y - ptMiddleLeft.Y)), clrColorTo, clrColorFrom,
                            LinearGradientMode.BackwardDiagonal))
                        {
                            ptMiddleLeft.Offset(1, 0);
                            graphics.FillRectangle(brush, new Rectangle(ptMiddleLeft,
                                new Size(ptMiddle.X - ptMiddleLeft.X, ptBottomRight.Y - ptMiddleLeft.Y)));
                        }
                        ptMiddle.Offset(-1, 0);
                        using (brush = new LinearGradientBrush(new Rectangle(ptMiddle,
                            new Size(ptTopRight.X - ptMiddle.X, ptBottomRight.Y - ptMiddle.Y)), clrColorTo, clrColorFrom,
                            LinearGradientMode.ForwardDiagonal))
                        {
                            ptMiddle.Offset(1, 0);
                            graphics.FillRectangle(brush, new Rectangle(ptMiddle,
                                new Size(ptTopRight.X - ptMiddle.X, ptBottomRight.Y - ptMiddle.Y)));
                        }
                        graphics.Restore(gs);
                        brush = null;
                        break;
                    // A four-corner path gradient from clrColorFrom at the corners to clrColorTo
                    // at the centre, clipped to rgArea.
                    case enumFillType.Pyramid:
                        Point ptPyramidTopLeft = new Point(rcRegion.Left, rcRegion.Top);
                        Point ptPyramidTopRight = new Point(rcRegion.Right, rcRegion.Top);
                        Point ptPyramidBottomRight = new Point(rcRegion.Right, rcRegion.Bottom);
                        Point ptPyramidBottomLeft = new Point(rcRegion.Left, rcRegion.Bottom);
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        using (PathGradientBrush pgbrush = new PathGradientBrush(new Point[]{ptPyramidTopLeft, ptPyramidTopRight, ptPyramidBottomRight, ptPyramidBottomLeft}))
                        {
                            pgbrush.CenterColor = clrColorTo;
                            pgbrush.SurroundColors = new Color[]{clrColorFrom, clrColorFrom,
                                clrColorFrom, clrColorFrom};
                            graphics.FillRectangle(pgbrush, rcRegion);
                        }
                        graphics.Restore(gs);
                        brush = null;
                        break;
                    case enumFillType.Circle:
                        Point ptCenter = new Point(rcRegion.Left + rcRegion.Width / 2, rcRegion.Top + rcRegion.Height / 2);
                        // Here the half side is divided as a float, so a width of 101 gives 50.5
                        // before scaling by the square root of two. DrawBackground uses integer
                        // division instead.
                        float rx = Math.Max(rcRegion.Width, rcRegion.Height) / 2f;
                        rx = (float)Math.Sqrt(rx * rx + rx * rx);
                        int iStep = 9;
                        PointF[] pts = new PointF[iStep * 4];
                        Color[] colors = new Color[iStep * 4];
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        // The same clockwise 36-point layout as in DrawBackground.
                        for (int i = 0; i < iStep; i++)
                        {
                            float ox = (float)(rx / iStep * (i + 1));
                            float oy = (float)Math.Sqrt(rx * rx - ox * ox);
                            pts[i] = new PointF(ptCenter.X + ox, ptCenter.Y - oy);
                            colors[i] = clrColorFrom;
                            pts[i + iStep] = new PointF(ptCenter.X + oy, ptCenter.Y + ox);
                            colors[i + iStep] = clrColorFrom;
                            pts[i + iStep * 2] = new PointF(ptCenter.X - ox, ptCenter.Y + oy);
                            colors[i + iStep * 2] = clrColorFrom;
                            pts[i + iStep * 3] = new PointF(ptCenter.X - oy, ptCenter.Y - ox);
                            colors[i + iStep * 3] = clrColorFrom;
                        }
                        using (PathGradientBrush pgbrush = new PathGradientBrush(pts))
                        {
                            pgbrush.CenterColor = clrColorTo;
                            pgbrush.SurroundColors = colors;
                            graphics.FillRectangle(pgbrush, rcRegion);
                        }
                        graphics.Restore(gs);
                        brush = null;
                        break;
                    case enumFillType.Ellipse:
                        Point ptCenter2 = new Point(rcRegion.Left + rcRegion.Width / 2, rcRegion.Top + rcRegion.Height / 2);
                        // The half-axes are computed in floating point. The solid clrColorFrom
                        // pass covers the corners outside the ellipse.
                        float hRadio = rcRegion.Width / 2f;
                        float vRadio = rcRegion.Height / 2f;
                        iStep = 9;
                        pts = new PointF[iStep * 4];
                        colors = new Color[iStep * 4];
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        for (int i = 0; i < iStep; i++)
                        {
                            float top = (float)(vRadio / (iStep - 1) * i);
                            float bottom = (float)Math.Sqrt(hRadio * hRadio - hRadio * hRadio * (top * top) / (vRadio * vRadio));
                            pts[iStep - i - 1] = new PointF(ptCenter2.X + bottom, ptCenter2.Y - top);
                            colors[iStep - i - 1] = clrColorFrom;
                            pts[iStep + i] = new PointF(ptCenter2.X + bottom, ptCenter2.Y + top);
                            colors[iStep + i] = clrColorFrom;
                            pts[iStep * 3 - i - 1] = new PointF(ptCenter2.X - bottom, ptCenter2.Y + top);
                            colors[iStep * 3 - i - 1] = clrColorFrom;
                            pts[iStep * 3 + i] = new PointF(ptCenter2.X - bottom, ptCenter2.Y - top);
                            colors[iStep * 3 + i] = clrColorFrom;
                        }
                        using (Brush fromBrush = new SolidBrush(clrColorFrom))
                        using (PathGradientBrush pgbrush = new PathGradientBrush(pts))
                        {
                            pgbrush.CenterColor = clrColorTo;
                            pgbrush.SurroundColors = colors;
                            graphics.FillRectangle(fromBrush, rcRegion);
                            graphics.FillRectangle(pgbrush, rcRegion);
                        }
                        graphics.Restore(gs);
                        brush = null;
                        break;
                    // The edge fills are painted by DrawBackground over rcRegion, clipped to
                    // rgArea.
                    case enumFillType.HorizontalEdge:
                    case enumFillType.VerticalEdge:
                        gs = graphics.Save();
                        graphics.SetClip(rgArea, CombineMode.Replace);
                        DrawBackground(graphics, rcRegion, clrColorFrom, clrColorTo, nFillType);
                        graphics.Restore(gs);
                        break;
                }
            }
            else if (clrColorFrom != Color.Empty)
            {
                brush = new SolidBrush(clrColorFrom);
            }

			// Shared fill for the simple cases and the solid fallback. Here FillRegion limits it
			// to rgArea, not the clip.
			if (brush != null)
			{
                graphics.FillRegion(brush, rgArea);
                brush.Dispose();
			}
		}
		#endregion

        #region DrawPicClipScaled()
        /// <summary>
        /// Draws imgClip at szSize inside rcImage. It is placed by enumImageAlign and then shifted
        /// by ptOffset, with an optional transparent mask colour and an optional disabled look.
        /// Drawing is clipped to rcImage, and the clip is widened again afterwards. TopLeft leaves
        /// the image at rcImage's top-left corner before the offset.
        /// </summary>
        public static void DrawPicClipScaled(Graphics graphics, Image imgClip,
            Color clrMaskColor, Color clrDisabledColor, ContentAlignment enumImageAlign, 
            Point ptOffset, Rectangle rcImage, Size szSize)
        {
            Rectangle rcDraw = rcImage;
            // The clip's bounding rectangle is kept so it can be unioned back in at the end.
            RectangleF rcClip = graphics.ClipBounds;
            graphics.IntersectClip(rcImage);

            // If rcImage lies wholly outside the current clip, nothing is drawn.
            if (!graphics.IsClipEmpty)
            {
                // Each alignment moves rcDraw so an szSize box lands in the requested spot. For
                // rcImage 40 by 30, szSize 16 by 16 and MiddleCenter, the offset is (20 - 8, 15 -
                // 8) = (12, 7). Halves use integer division, and a box bigger than rcImage gives
                // negative offsets, with the clip cutting off the excess.
                switch (enumImageAlign)
                {
                    case ContentAlignment.TopCenter:
                        rcDraw.Offset(rcDraw.Width / 2 - szSize.Width / 2, 0);
                        break;
                    case ContentAlignment.TopRight:
                        rcDraw.Offset(rcDraw.Width - szSize.Width, 0);
                        break;
                    case ContentAlignment.MiddleLeft:
                        rcDraw.Offset(0, rcDraw.Height / 2 - szSize.Height / 2);
                        break;
                    case ContentAlignment.MiddleCenter:
                        rcDraw.Offset(rcDraw.Width / 2 - szSize.Width / 2,
                            rcDraw.Height / 2 - szSize.Height / 2);
                        break;
                    case ContentAlignment.MiddleRight:
                        rcDraw.Offset(rcDraw.Width - szSize.Width, 
                            rcDraw.Height / 2 - szSize.Height / 2);
                        break;
                    case ContentAlignment.BottomLeft:
                        rcDraw.Offset(0, rcDraw.Height - szSize.Height);
                        break;
                    case ContentAlignment.BottomCenter:
                        rcDraw.Offset(rcDraw.Width / 2 - szSize.Width / 2,
                            rcDraw.Height - szSize.Height);
                        break;
                    case ContentAlignment.BottomRight:
                        rcDraw.Offset(rcDraw.Width - szSize.Width,
                            rcDraw.Height - szSize.Height);
                        break;
                }
                                
				// ptOffset is applied after alignment, so it nudges the aligned position.
				rcDraw.Offset(ptOffset);				

                // A mask colour means drawing from a copy, so MakeTransparent alters the copy and
                // imgClip keeps its pixels.
                if (clrMaskColor != Color.Empty)
                {
                    if (clrDisabledColor != Color.Empty)
                    {
                        // ControlPaint.DrawImageDisabled draws at the image's own size, so the
                        // copy is scaled to szSize first. clrDisabledColor is passed as the
                        // background colour the disabled image is drawn against.
                        using(Bitmap imgBitmap = new Bitmap(imgClip, szSize))
                        {
                            imgBitmap.MakeTransparent(clrMaskColor);
                            ControlPaint.DrawImageDisabled(graphics, imgBitmap, 
                                rcDraw.Left, rcDraw.Top, clrDisabledColor);                            
                        }
                    }
                    else
                    {
                        // This copy keeps the original size, and DrawImage scales it to szSize.
                        using(Bitmap imgBitmap = new Bitmap(imgClip))
                        {
                            imgBitmap.MakeTransparent(clrMaskColor);
                            graphics.DrawImage(imgBitmap, rcDraw.Left,
                                rcDraw.Top, szSize.Width, szSize.Height);                            
                        }
                    }
                }
                else
                {
                    if (clrDisabledColor != Color.Empty)
                    {
                        // Without a mask but disabled, a scaled copy is still needed because the
                        // disabled drawing takes no size.
                        using (Image img = new Bitmap(imgClip, szSize))
                        {
                            ControlPaint.DrawImageDisabled(graphics, img,
                                rcDraw.Left, rcDraw.Top, clrDisabledColor);                            
                        }
                    }
                    else
                    {
                        // Neither option set: imgClip itself is drawn, scaled to szSize.
                        graphics.DrawImage(imgClip, rcDraw.Left, rcDraw.Top,
                            szSize.Width, szSize.Height);
                    }
                }               
            }

            // The narrowed clip lies inside the saved bounds, so the union sets the clip to the
            // saved bounding rectangle. A non-rectangular clip from before the call comes back as
            // its bounds.
            Region rgUpdate = graphics.Clip;
            rgUpdate.Union(rcClip);
            graphics.Clip = rgUpdate;
        }
        #endregion

        #region DrawPicClip()
        /// <summary>
        /// Same as DrawPicClipScaled, but at imgClip's own size: alignment uses imgClip.Width and
        /// Height, and no scaled copy is made. Drawing is clipped to rcImage, and the clip is
        /// widened again afterwards.
        /// </summary>
        public static void DrawPicClip(Graphics graphics, Image imgClip,
            Color clrMaskColor, Color clrDisabledColor, ContentAlignment enumImageAlign, 				
            Point ptOffset, Rectangle rcImage)
		{			
			Rectangle rcDraw = rcImage;
			RectangleF rcClip = graphics.ClipBounds;
            graphics.IntersectClip(rcDraw); 			

			if (!graphics.IsClipEmpty)
			{
				// For rcImage 50 by 30 and a 20 by 20 image, MiddleRight moves the image by (50 -
				// 20, 15 - 10) = (30, 5). TopLeft keeps rcImage's corner.
				switch (enumImageAlign)
				{
					case ContentAlignment.TopCenter:
						rcDraw.Offset(rcDraw.Width / 2 - imgClip.Width / 2, 0);
						break;
					case ContentAlignment.TopRight:
						rcDraw.Offset(rcDraw.Width - imgClip.Width, 0);
						break;
					case ContentAlignment.MiddleLeft:
						rcDraw.Offset(0, rcDraw.Height / 2 - imgClip.Height / 2);
						break;
					case ContentAlignment.MiddleCenter:
						rcDraw.Offset(rcDraw.Width / 2 - imgClip.Width / 2, 
							rcDraw.Height / 2 - imgClip.Height / 2);
						break;
					case ContentAlignment.MiddleRight:
						rcDraw.Offset(rcDraw.Width - imgClip.Width, 
							rcDraw.Height / 2 - imgClip.Height / 2);
						break;
					case ContentAlignment.BottomLeft:
						rcDraw.Offset(0, rcDraw.Height - imgClip.Height);
						break;
					case ContentAlignment.BottomCenter:
						rcDraw.Offset(rcDraw.Width / 2 - imgClip.Width / 2, 
							rcDraw.Height - imgClip.Height);
						break;
					case ContentAlignment.BottomRight:
						rcDraw.Offset(rcDraw.Width - imgClip.Width, 
							rcDraw.Height - imgClip.Height);
						break;
				}
				
				rcDraw.Offset(ptOffset);
				
                // The mask branch draws from a copy, so MakeTransparent leaves imgClip untouched.
                // Without a mask, imgClip is drawn directly.
                if (clrMaskColor != Color.Empty)
                {
                    if (clrDisabledColor != Color.Empty)
                    {
                        // The copy has imgClip's size, so the disabled drawing matches the aligned
                        // position.
                        using (Bitmap imgBitmap = new Bitmap(imgClip))
                        {
                            imgBitmap.MakeTransparent(clrMaskColor);
                            ControlPaint.DrawImageDisabled(graphics, imgBitmap, 
                                rcDraw.Left, rcDraw.Top, clrDisabledColor);                            
                        }
                    }
                    else
                    {
                        using (Bitmap imgBitmap = new Bitmap(imgClip))
                        {
                            imgBitmap.MakeTransparent(clrMaskColor);
                            graphics.DrawImage(imgBitmap, rcDraw.Left, rcDraw.Top,
                                imgBitmap.Width, imgBitmap.Height);
                        }
                    }
                }
                else
                {
                    if (clrDisabledColor != Color.Empty)
                    {
                        // No mask: the caller's image goes straight to the disabled drawing, which
                        // does not need a writable copy.
                        ControlPaint.DrawImageDisabled(graphics, imgClip, 
                            rcDraw.Left, rcDraw.Top, clrDisabledColor);                        
                    }
                    else
                    {
                        graphics.DrawImage(imgClip, rcDraw.Left, rcDraw.Top,
                            imgClip.Width, imgClip.Height);
                    }
                }                                
			}

			// Unions the narrowed clip with the saved bounds, which leaves the clip at that
			// bounding rectangle.
			Region rgUpdate = graphics.Clip;
			rgUpdate.Union(rcClip);
            graphics.Clip = rgUpdate;            
        }
        #endregion

        #region DrawForeGround()
        /// <summary>
        /// Draws strText inside rcText with the clip narrowed to rcText. enumTextAlign is turned
        /// into the horizontal and vertical alignment of enumTextFormat. The StringFormat passed in
        /// is changed in place, so the caller sees the new alignment after the call.
        /// </summary>
        public static void DrawForeGround(Graphics graphics, string strText,
            Font fntFont, Color clrForeColor, ContentAlignment enumTextAlign,
            StringFormat enumTextFormat, Rectangle rcText)
        {
            // The clip's bounds are saved first so they can be unioned back in after drawing.
            RectangleF rcClip = graphics.ClipBounds;
            graphics.IntersectClip(rcText);

            if (!graphics.IsClipEmpty)
            {
                // Alignment is the horizontal placement and LineAlignment the vertical one. Near
                // means left or top, and Far means right or bottom.
                switch (enumTextAlign)
                {
                    case ContentAlignment.TopCenter:
                        enumTextFormat.Alignment = StringAlignment.Center;
                        enumTextFormat.LineAlignment = StringAlignment.Near;
                        break;
                    case ContentAlignment.TopLeft:
                        enumTextFormat.Alignment = StringAlignment.Near;
                        enumTextFormat.LineAlignment = StringAlignment.Near;
                        break;
                    case ContentAlignment.TopRight:
                        enumTextFormat.Alignment = StringAlignment.Far;
                        enumTextFormat.LineAlignment = StringAlignment.Near;
                        break;
                    case ContentAlignment.BottomCenter:
                        enumTextFormat.Alignment = StringAlignment.Center;
                        enumTextFormat.LineAlignment = StringAlignment.Far;
                        break;
                    case ContentAlignment.BottomLeft:
                        enumTextFormat.Alignment = StringAlignment.Near;
                        enumTextFormat.LineAlignment = StringAlignment.Far;
                        break;
                    case ContentAlignment.BottomRight:
                        enumTextFormat.Alignment = StringAlignment.Far;
                        enumTextFormat.LineAlignment = StringAlignment.Far;
                        break;
                    case ContentAlignment.MiddleCenter:
                        enumTextFormat.Alignment = StringAlignment.Center;
                        enumTextFormat.LineAlignment = StringAlignment.Center;
                        break;
                    case ContentAlignment.MiddleLeft:
                        enumTextFormat.Alignment = StringAlignment.Near;
                        enumTextFormat.LineAlignment = StringAlignment.Center;
                        break;
                    case ContentAlignment.MiddleRight:
                        enumTextFormat.Alignment = StringAlignment.Far;
                        enumTextFormat.LineAlignment = StringAlignment.Center;
                        break;
                }
                // DrawString lays the text out in rcText according to the format, so wrapping and
                // trimming follow enumTextFormat's other settings.
                using (Brush brush = new SolidBrush(clrForeColor))
                {
                    graphics.DrawString(strText, fntFont, brush, rcText, 
                        enumTextFormat);
                }
            }

            // The clip is widened back to the bounding rectangle saved at the start.
            Region rgUpdate = graphics.Clip;
            rgUpdate.Union(rcClip);
            graphics.Clip = rgUpdate;
        }
        #endregion

        #region DrawText()
        /// <summary>
        /// Shortcut that centres the text both ways, using a copy of StringFormat.GenericDefault,
        /// so the shared default keeps its alignment.
        /// </summary>
        public static void DrawText(Graphics graphics, string strText,
            Font fntFont, Color clrForeColor, Rectangle rcText)
        {
            ContentAlignment align = ContentAlignment.MiddleCenter;
            StringFormat format = new StringFormat(StringFormat.GenericDefault);
  
            DrawText(graphics, strText, fntFont, clrForeColor, rcText, align, format);
            format.Dispose();
        }

        /// <summary>
        /// Shortcut with a chosen alignment, using a copy of StringFormat.GenericDefault.
        /// </summary>
        public static void DrawText(Graphics graphics, string strText, 
            Font fntFont, Color clrForeColor, Rectangle rcText, 
            ContentAlignment enumTextAlign)
        {
            StringFormat format = new StringFormat(StringFormat.GenericDefault);
            DrawText(graphics, strText, fntFont, clrForeColor, rcText, enumTextAlign, format);
            format.Dispose();
        }

        /// <summary>
        /// The same alignment mapping as DrawForeGround, but the clip is not changed.
        /// enumTextFormat is modified in place.
        /// </summary>
        public static void DrawText(Graphics graphics, string strText,
            Font fntFont, Color clrForeColor, Rectangle rcText, 
            ContentAlignment enumTextAlign, StringFormat enumTextFormat)
        {
            // Each of the nine ContentAlignment values sets both StringAlignment fields, so no
            // earlier alignment on the format survives.
            switch (enumTextAlign)
            {
                case ContentAlignment.TopCenter:
                    enumTextFormat.Alignment = StringAlignment.Center;
                    enumTextFormat.LineAlignment = StringAlignment.Near;
                    break;
                case ContentAlignment.TopLeft:
                    enumTextFormat.Alignment = StringAlignment.Near;
                    enumTextFormat.LineAlignment = StringAlignment.Near;
                    break;
                case ContentAlignment.TopRight:
                    enumTextFormat.Alignment = StringAlignment.Far;
                    enumTextFormat.LineAlignment = StringAlignment.Near;
                    break;
                case ContentAlignment.BottomCenter:
                    enumTextFormat.Alignment = StringAlignment.Center;
                    enumTextFormat.LineAlignment = StringAlignment.Far;
                    break;
                case ContentAlignment.BottomLeft:
                    enumTextFormat.Alignment = StringAlignment.Near;
                    enumTextFormat.LineAlignment = StringAlignment.Far;
                    break;
                case ContentAlignment.BottomRight:
                    enumTextFormat.Alignment = StringAlignment.Far;
                    enumTextFormat.LineAlignment = StringAlignment.Far;
                    break;
                case ContentAlignment.MiddleCenter:
                    enumTextFormat.Alignment = StringAlignment.Center;
                    enumTextFormat.LineAlignment = StringAlignment.Center;
                    break;
                case ContentAlignment.MiddleLeft:
                    enumTextFormat.Alignment = StringAlignment.Near;
                    enumTextFormat.LineAlignment = StringAlignment.Center;
                    break;
                case ContentAlignment.MiddleRight:
                    enumTextFormat.Alignment = StringAlignment.Far;
                    enumTextFormat.LineAlignment = StringAlignment.Center;
                    break;
            }
            using (Brush brush = new SolidBrush(clrForeColor))
            {
                graphics.DrawString(strText, fntFont, brush, rcText, 
                    enumTextFormat);
            }
        }
        #endregion

        #region DrawBorder()
        /*------------------------------------------------------------------------------------*/
        /// <summary>
        /// Drw the unified control border
        /// </summary>
        /// <param name="graphics">Graphics object</param>
        /// <param name="enumBorder">Border type</param>
        /// <param name="clrBorderColor">Border color</param>
        /// <param name="rcRect">Border Rectangle</param>
        /*------------------------------------------------------------------------------------*/
        public static void DrawBorder(Graphics graphics, enumBorderType enumBorder,
            Color clrBorderColor, Rectangle rcRect)
       {
            // rcDraw is the working copy that the 3D styles inflate or narrow, while rcRect keeps
            // the outer bounds.
            Rectangle rcDraw = rcRect;
            Pen pen = null;

            switch (enumBorder)
            {
                // A one-pixel solid line in clrBorderColor on all four sides, drawn by
                // ControlPaint.
                case enumBorderType.Regular:
                    ControlPaint.DrawBorder(graphics, rcRect, clrBorderColor, ButtonBorderStyle.Solid);
                    break;
                // Eight lines trace the outline, with a short diagonal cutting each corner. Each
                // straight edge stops two pixels from the corner pixel and a diagonal joins them.
                // For a rectangle at 0,0 sized 10 by 6, the top edge runs from x 2 to 7, the right
                // edge at x 9 from y 2 to 3, and a diagonal links (7,0) to (9,2).
                case enumBorderType.RoundedEdge:
                    pen = new Pen(clrBorderColor);
                    graphics.DrawLine(pen, rcRect.X + 2, rcRect.Y, rcRect.Right - 3, rcRect.Y);
                    graphics.DrawLine(pen, rcRect.Right - 3, rcRect.Y, rcRect.Right - 1, rcRect.Y + 2);
                    graphics.DrawLine(pen, rcRect.Right - 1, rcRect.Y + 2, rcRect.Right - 1, rcRect.Bottom - 3);
                    graphics.DrawLine(pen, rcRect.Right - 1, rcRect.Bottom - 3, rcRect.Right - 3, rcRect.Bottom - 1);
                    graphics.DrawLine(pen, rcRect.Right - 3, rcRect.Bottom - 1, rcRect.X + 2, rcRect.Bottom - 1);
                    graphics.DrawLine(pen, rcRect.X + 2, rcRect.Bottom - 1, rcRect.X, rcRect.Bottom - 3);
                    graphics.DrawLine(pen, rcRect.X, rcRect.Bottom - 3, rcRect.X, rcRect.Y + 2);
                    graphics.DrawLine(pen, rcRect.X, rcRect.Y + 2, rcRect.X + 2, rcRect.Y);
                    pen.Dispose();
                    break;                    
                // A two-pixel raised look built from two borders, given in left, top, right,
                // bottom order. The inner border, one pixel inside, has ControlLight on the left
                // and top and ControlDark on the right and bottom.
                case enumBorderType.Raised:
                    rcDraw.Inflate(-1, -1);
                    ControlPaint.DrawBorder(graphics, rcDraw, SystemColors.ControlLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDark, 1, ButtonBorderStyle.Solid);
                    rcDraw = rcRect;
                    rcDraw.Width -= 1;
                    // The outer border, one pixel narrower, has ControlLightLight on the left and
                    // top and ControlDarkDark on the bottom. Its right side has width 0 and is
                    // drawn instead by the line below.
                    ControlPaint.DrawBorder(graphics, rcDraw, SystemColors.ControlLightLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLightLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDarkDark, 0, ButtonBorderStyle.Solid,
                        SystemColors.ControlDarkDark, 1, ButtonBorderStyle.Solid);
                    // This full-height line at rcRect.Right - 1 forms the outer right edge.
                    using (pen = new Pen(SystemColors.ControlDarkDark))
                    {
                        graphics.DrawLine(pen, rcRect.Right - 1, rcRect.Top, 
                            rcRect.Right - 1, rcRect.Bottom - 1);
                    }
                    break;
                // Mirror of Raised: the inner border has ControlDarkDark on the left and top and
                // ControlLight on the right and bottom. The outer border has ControlDark on the
                // left and top and ControlLightLight on the bottom, with its right edge again
                // drawn as a separate full-height line.
                case enumBorderType.Lowered:
                    rcDraw.Inflate(-1, -1);
                    ControlPaint.DrawBorder(graphics, rcDraw, SystemColors.ControlDarkDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDarkDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLight, 1, ButtonBorderStyle.Solid);
                    rcDraw = rcRect;
                    rcDraw.Width -= 1;
                    ControlPaint.DrawBorder(graphics, rcDraw, SystemColors.ControlDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLightLight, 0, ButtonBorderStyle.Solid,
                        SystemColors.ControlLightLight, 1, ButtonBorderStyle.Solid);
                    using (pen = new Pen(SystemColors.ControlLightLight))
                    {
                        graphics.DrawLine(pen, rcRect.Right - 1, rcRect.Top, 
                            rcRect.Right - 1, rcRect.Bottom - 1);
                    }
                    break;
                // A single-pixel raised border: ControlLightLight on the left and top, ControlDark
                // on the bottom, and ControlDark on the right through the separate line.
                case enumBorderType.RaisedThin:
                    rcDraw.Width -= 1;
                    ControlPaint.DrawBorder(graphics, rcDraw, SystemColors.ControlLightLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLightLight, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDark, 0, ButtonBorderStyle.Solid,
                        SystemColors.ControlDark, 1, ButtonBorderStyle.Solid);
                    using (pen = new Pen(SystemColors.ControlDark))
                    {
                        graphics.DrawLine(pen, rcRect.Right - 1, rcRect.Top, 
                            rcRect.Right - 1, rcRect.Bottom - 1);
                    }
                    break;
                // A single-pixel lowered border: ControlDark on the left and top,
                // ControlLightLight on the bottom, and ControlLightLight on the right through the
                // separate line.
                case enumBorderType.LoweredThin:
                    rcDraw.Width -= 1;
                    ControlPaint.DrawBorder(graphics, rcDraw, SystemColors.ControlDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlDark, 1, ButtonBorderStyle.Solid,
                        SystemColors.ControlLightLight, 0, ButtonBorderStyle.Solid,
                        SystemColors.ControlLightLight, 1, ButtonBorderStyle.Solid);
                    using (pen = new Pen(SystemColors.ControlLightLight))
                    {
                        graphics.DrawLine(pen, rcRect.Right - 1, rcRect.Top, 
                            rcRect.Right - 1, rcRect.Bottom - 1);
                    }
                    break;
            }
        }
        #endregion

        #region DrawArrow()
        /*------------------------------------------------------------------------------------*/
        /// <summary>
        /// Draw Arrow
        /// </summary>
        /// <param name="graphics">Graphics object</param>
        /// <param name="rcRect">Region Rectangle</param>
        /*------------------------------------------------------------------------------------*/
        public static void DrawArrow(Graphics graphics, enumArrowType enumArrowType, 
            enumArrowDirection enumArrowDirection, Color clrArrowColor, bool bExpanded, 
            Rectangle rcRect)
        {
            // Builds a three-point triangle that points in the given direction, then draws it
            // filled, as a two-pixel chevron, or as a chevron stroked three times. In every
            // direction case pts[1] is the tip and pts[0] and pts[2] are the ends of the base.
            Point[] pts = new Point[3] {new Point(), new Point(), new Point()};       
            int x = 0, y = 0;
            int penOffsetX = 0, penOffsetY = 0;
            // The arrow is sized from rcRect shrunk by one pixel on each side.
            Rectangle rc = rcRect;
            rc.Inflate(-1, -1);
            // bExpanded makes the arrow larger: its half-size comes from half the shorter side
            // instead of a sixth. For a 16 by 16 rcRect, rc is 14 by 14, so resolution is 2
            // normally and 7 when expanded.
            int xOffset = (rc.Width) / (bExpanded ? 2 : 6);
            int yOffset = (rc.Height) / (bExpanded ? 2 : 6);
            int resolution = Math.Min(xOffset , yOffset);

            switch (enumArrowDirection)
            {
                // For a 14 by 14 rc at 0,0 with resolution 2: x is 6 because the even width moves
                // it one pixel left, y is 7, and the shift is 1. This gives base ends (9, 8) and
                // (3, 8) and the tip (6, 5). The shift moves the triangle down by half the
                // resolution, so it straddles the centre row.
                case enumArrowDirection.Up:
                    x = rc.X + rc.Width / 2 + (rc.Width % 2 == 0 ? -1 : 0);
                    y = rc.Y + rc.Height / 2;
                    penOffsetY = resolution / 2;
                    pts[0].X = x + resolution + 1;
                    pts[0].Y = y + penOffsetY;
                    pts[1].X = x;
                    pts[1].Y = y - resolution - 1 + penOffsetY;
                    pts[2].X = x - resolution - 1;
                    pts[2].Y = y + penOffsetY;
                    // After being used as a shift, penOffsetY is set to 1 to mark a vertical arrow
                    // for the line styles below. penOffsetX plays the same part for left and
                    // right.
                    penOffsetY = 1;
                    break;
                // Down mirrors Up: the base lies above the centre and the tip resolution + 1 below
                // it. The shift moves the triangle up by half the resolution.
                case enumArrowDirection.Down:
                    x = rc.X + rc.Width / 2 + (rc.Width % 2 == 0 ? -1 : 0);
                    y = rc.Y + rc.Height / 2 + (rc.Height % 2 == 0 ? -1 : 0);
                    penOffsetY = resolution / 2;
                    pts[0].X = x + resolution + 1;
                    pts[0].Y = y - penOffsetY;
                    pts[1].X = x;
                    pts[1].Y = y + resolution + 1 - penOffsetY;
                    pts[2].X = x - resolution - 1;
                    pts[2].Y = y - penOffsetY;
                    penOffsetY = 1;
                    break;
                // Left and Right shift along x by half the resolution and mark penOffsetX. Left
                // takes x as rc.Width / 2 without the even-size adjustment.
                case enumArrowDirection.Left:
                    x = rc.X + rc.Width / 2;
                    y = rc.Y + rc.Height / 2 + (rc.Height % 2 == 0 ? -1 : 0);
                    penOffsetX = resolution / 2;
                    pts[0].X = x + penOffsetX;
                    pts[0].Y = y + resolution + 1;
                    pts[1].X = x - resolution - 1 + penOffsetX;
                    pts[1].Y = y;
                    pts[2].X = x + penOffsetX;
                    pts[2].Y = y - resolution - 1;
                    penOffsetX = 1;
                    break;
                case enumArrowDirection.Right:
                    x = rc.X + rc.Width / 2 + (rc.Width % 2 == 0 ? -1 : 0);
                    y = rc.Y + rc.Height / 2 + (rc.Height % 2 == 0 ? -1 : 0);
                    penOffsetX = resolution / 2;
                    pts[0].X = x - penOffsetX;
                    pts[0].Y = y + resolution + 1;
                    pts[1].X = x + resolution + 1 - penOffsetX;
                    pts[1].Y = y;
                    pts[2].X = x - penOffsetX;
                    pts[2].Y = y - resolution - 1;
                    penOffsetX = 1;
                    break;
            }

            switch (enumArrowType)
            {
                // Solid fills the triangle and then outlines it in the same colour, so the outline
                // pixels the fill may leave are covered.
                case enumArrowType.Solid :
					using (Brush brush = new SolidBrush(clrArrowColor))
					{
						graphics.FillPolygon(brush, pts);
					}
					using (Pen pen = new Pen(clrArrowColor))
					{
						graphics.DrawPolygon(pen, pts);
					}
                    break;

                // LineType1 draws only the two sides from the tip, two pixels wide with square
                // caps, and leaves the base open.
                case enumArrowType.LineType1 :
					using (Pen pen = new Pen(clrArrowColor, 2))
					{
						pen.SetLineCap(LineCap.Square, 
							LineCap.Square, DashCap.Flat);
						graphics.DrawLine(pen, pts[1], pts[0]);
						graphics.DrawLine(pen, pts[1], pts[2]);					
					}
                    break;

                // LineType2 adds the two sides three times: as given, shifted one pixel back along
                // the marked axis, and one pixel forward; the second offset of 2 undoes the first.
                // This gives a three-pixel-thick chevron drawn with a one-pixel pen. The lines
                // share one figure, so the path also joins each segment's end to the next one's
                // start.
                case enumArrowType.LineType2 :
                    using (GraphicsPath path = new GraphicsPath())
                    {
                        path.StartFigure();
                        path.AddLine(pts[1], pts[0]);
                        path.AddLine(pts[1], pts[2]);
                        // A vertical arrow shifts its copies along y and a horizontal one along x;
                        // the marker that is 0 keeps that axis fixed.
                        pts[0].Offset(penOffsetX != 0 ? -1 : 0, penOffsetY != 0 ? -1 : 0);
                        pts[1].Offset(penOffsetX != 0 ? -1 : 0, penOffsetY != 0 ? -1 : 0);
                        pts[2].Offset(penOffsetX != 0 ? -1 : 0, penOffsetY != 0 ? -1 : 0);
                        path.AddLine(pts[1], pts[0]);
                        path.AddLine(pts[1], pts[2]);
                        pts[0].Offset(penOffsetX != 0 ? 2 : 0, penOffsetY != 0 ? 2 : 0);
                        pts[1].Offset(penOffsetX != 0 ? 2 : 0, penOffsetY != 0 ? 2 : 0);
                        pts[2].Offset(penOffsetX != 0 ? 2 : 0, penOffsetY != 0 ? 2 : 0);
                        path.AddLine(pts[1], pts[0]);
                        path.AddLine(pts[1], pts[2]);
                        using (Pen pen = new Pen(clrArrowColor, 1))
                        {
                            graphics.DrawPath(pen, path);
                        }
                    }
                    break;

                // LineType3 draws nested copies of the chevron: the original, then one grown
                // outward by a pixel with the base ends spread and the tip pushed further out,
                // then one pulled in by a pixel from the original.
                case enumArrowType.LineType3 :
                    using (GraphicsPath path = new GraphicsPath())
                    {
                        path.StartFigure();
                        path.AddLine(pts[1], pts[0]);
                        path.AddLine(pts[1], pts[2]);
                        // penOffsetY marks Up and Down. For Up, the tip moves up by one to grow
                        // the chevron; for Down, it moves down.
                        if (penOffsetY != 0)
                        {
                            pts[0].Offset(1, 0);
                            pts[1].Offset(0, enumArrowDirection == 
                                enumArrowDirection.Up ? -1 : 1);
                            pts[2].Offset(-1, 0);
                        }
                        else if (penOffsetX != 0)
                        {
                            pts[0].Offset(0, 1);
                            pts[1].Offset(enumArrowDirection == 
                                enumArrowDirection.Left ? -1 : 1, 0);
                            pts[2].Offset(0, -1);
                        }
                        path.AddLine(pts[1], pts[0]);
                        path.AddLine(pts[1], pts[2]);

                        // The offsets of 2 undo the first growth and move one pixel further in,
                        // giving the inner copy.
                        if (penOffsetY != 0)
                        {
                            pts[0].Offset(-2, 0);
                            pts[1].Offset(0, enumArrowDirection == 
                                enumArrowDirection.Up  ? 2 : -2);
                            pts[2].Offset(2, 0);
                        }
                        else if (penOffsetX != 0)
                        {
                            pts[0].Offset(0, -2);
                            pts[1].Offset(enumArrowDirection == 
                                enumArrowDirection.Left ? 2 : -2, 0);
                            pts[2].Offset(0, 2);
                        }
                        path.AddLine(pts[1], pts[0]);
                        path.AddLine(pts[1], pts[2]);
                        using (Pen pen = new Pen(clrArrowColor, 1))
                        {
                            graphics.DrawPath(pen, path);
                        }
                    }
                    break;
            }
        }        
        #endregion

        #region DrawOpacityImage
        public static void DrawOpacityImage(Graphics graphics, Image imgImage,
            enumImageStyle enumImageStyle, double dOpacity, Rectangle rcRect)        
        {
            // Draws imgImage into rcRect with every pixel's alpha scaled by dOpacity, placed by
            // enumImageStyle and clipped to rcRect. The clip region read here is put back at the
            // end.
            Region rgRestore = graphics.Clip;
            
            ImageAttributes imgAttr = null;
            ColorMatrix clrMatrix = null;

            // A null imgImage or an rcRect equal to Rectangle.Empty returns without drawing.
            if (graphics == null || imgImage == null 
                || rcRect == Rectangle.Empty)
            {
                return;
            }

            #region Allocate Memory
            imgAttr = new ImageAttributes();
            clrMatrix = new ColorMatrix();
            #endregion
            
            // ColorMatrix starts as the identity, so setting only Matrix33 scales alpha and leaves
            // the colours alone. dOpacity is clamped to 0 through 1: 1.5 draws fully opaque, -0.2
            // draws nothing visible, and 0.4 multiplies each pixel's alpha by 0.4.
            clrMatrix.Matrix33 = (float)Math.Max(0, Math.Min(dOpacity, 1));
            imgAttr.SetColorMatrix(clrMatrix);

            // SetClip replaces the clip with rcRect, so the caller's previous clip does not limit
            // this drawing. The saved region restores it afterwards.
            graphics.SetClip(rcRect);
            switch (enumImageStyle)
            {
                // The corner styles draw at the image's own size, and any part outside rcRect is
                // cut off by the clip.
                case enumImageStyle.TopLeft:
                    graphics.DrawImage(imgImage, new Rectangle(rcRect.X, 
                        rcRect.Y, imgImage.Width, imgImage.Height), 0, 0, 
                        imgImage.Width, imgImage.Height, GraphicsUnit.Pixel, imgAttr);
                    break;
                case enumImageStyle.TopRight:
                    graphics.DrawImage(imgImage, new Rectangle(rcRect.X + 
                        rcRect.Width - imgImage.Width, rcRect.Y, 
                        imgImage.Width, imgImage.Height), 0, 0, 
                        imgImage.Width, imgImage.Height, GraphicsUnit.Pixel, imgAttr);
                    break;
                case enumImageStyle.BottomLeft:
                    graphics.DrawImage(imgImage, new Rectangle(rcRect.X,
                        rcRect.Y + rcRect.Height - imgImage.Height, 
                        imgImage.Width, imgImage.Height), 0, 0, 
                        imgImage.Width, imgImage.Height, GraphicsUnit.Pixel, imgAttr);
                    break;
                case enumImageStyle.BottomRight:
                    graphics.DrawImage(imgImage, new Rectangle(rcRect.X + 
                        rcRect.Width - imgImage.Width, rcRect.Y + 
                        rcRect.Height - imgImage.Height, imgImage.Width,
                        imgImage.Height), 0, 0, imgImage.Width, imgImage.Height, 
                        GraphicsUnit.Pixel, imgAttr);
                    break;
                // The centring offsets use integer division, so an image larger than rcRect gets
                // negative offsets and is cropped about equally on both sides.
                case enumImageStyle.Centered:
                    graphics.DrawImage(imgImage, new Rectangle(rcRect.X +
                        (rcRect.Width - imgImage.Width) / 2, rcRect.Y + 
                        (rcRect.Height - imgImage.Height) / 2, imgImage.Width,
                        imgImage.Height), 0, 0, imgImage.Width, imgImage.Height, 
                        GraphicsUnit.Pixel, imgAttr);
                    break;
                // Tiles from rcRect's top-left corner, with one extra row and column beyond the
                // whole-image count so partial tiles reach the far edges; the clip trims them.
                case enumImageStyle.Tiled: 
                    Point ptDraw = new Point(rcRect.X, rcRect.Y); 
                    // For rcRect 100 by 50 and a 30 by 20 image: 100 / 30 + 1 = 4 columns and 50 /
                    // 20 + 1 = 3 rows, covering 120 by 60.
                    Size szBack = new Size(rcRect.Width / imgImage.Width + 1,      
                        rcRect.Height / imgImage.Height + 1); 
                    for (int i = 0; i < szBack.Height; i++) 
                    { 
                        ptDraw.X = rcRect.X; 
                        for (int j = 0; j < szBack.Width; j++) 
                        { 
                            graphics.DrawImage(imgImage, new Rectangle(ptDraw.X, 
                                ptDraw.Y, imgImage.Width, imgImage.Height), 
                                0, 0, imgImage.Width, imgImage.Height, 
                                GraphicsUnit.Pixel, imgAttr); 
                            ptDraw.X = ptDraw.X + imgImage.Width; 
                        } 
                        ptDraw.Y = ptDraw.Y + imgImage.Height; 
                    } 
                    break; 
                // Stretches the whole image to rcRect, ignoring its aspect ratio.
                case enumImageStyle.Scaled:
                    graphics.DrawImage(imgImage, rcRect, 0, 0, 
                        imgImage.Width, imgImage.Height, GraphicsUnit.Pixel, imgAttr);
                    break;
                // Fits the image inside rcRect with its aspect ratio kept, and centres it.
                case enumImageStyle.ScaledKeepRatio:
                    int width, height;
                    // If scaling to rcRect's height would overflow the width, the width governs;
                    // otherwise the height does. For a 200 by 100 image in an 80 by 80 rectangle,
                    // 200 * 80 / 100 = 160 exceeds 80, so the width is 80 and the height 40,
                    // placed 20 pixels down.
                    if (imgImage.Width * rcRect.Height / imgImage.Height > rcRect.Width)
                    {
                        width = imgImage.Width * rcRect.Width / imgImage.Width;
                        height = imgImage.Height * rcRect.Width / imgImage.Width;
                    }
                    else
                    {
                        width = imgImage.Width * rcRect.Height / imgImage.Height;
                        height = imgImage.Height * rcRect.Height / imgImage.Height;
                    }
                    int left = rcRect.X + (rcRect.Width - width) / 2;
                    int top = rcRect.Y + (rcRect.Height - height) / 2;
                    graphics.DrawImage(imgImage, new Rectangle(left, top, 
                        width, height), 0, 0, imgImage.Width, imgImage.Height, 
                        GraphicsUnit.Pixel, imgAttr);
                    break;
            }

            #region Restore Clip Region
            // Puts back the clip region taken at the start, undoing the SetClip above.
            graphics.Clip = rgRestore;
            #endregion

            #region Release Memory Allocation
            // imgAttr holds a native GDI+ object, so it is disposed once all drawing is done.
            imgAttr.Dispose();
            #endregion
        }
        #endregion
    }
}
