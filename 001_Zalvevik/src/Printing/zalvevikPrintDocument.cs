/*
 * Extends PrintDocument with a page layout split into title, subtitle, data and footer rectangles,
 * all in the hundredths of an inch that PageBounds uses. Margins are stored in PrintUnit and
 * turned into those units by ConvertToInch and ConvertToULogicals, with fixed page offsets acting
 * as minimums. GetTitleRect, GetSubTitleRect and GetFooterRect measure their text with the page
 * Graphics and cache the heights in fields that GetSubTitleRect and GetDataRect read, so on each
 * page the title, subtitle and footer rectangles must be requested before the data rectangle.
 * ResetPrintArea clears those cached heights.
 */
namespace Zalvevik.Printing
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using System.Drawing.Design;
    using System.Drawing.Printing;

    public class zalvevikPrintDocument : PrintDocument
    {
        #region CONSTANTS
        /// <summary>
        /// Centimetres per inch, and MM_TO_INCH is millimetres per inch; values are divided by
        /// these to reach inches and multiplied by them to leave inches.
        /// </summary>
        private const double CM_TO_INCH = 2.54;
        private const double MM_TO_INCH = 25.4;
        protected const double INCH_TO_ULOGICAL = 100; // 1 unit logical = 0.01 pouce

        #endregion // CONSTANTS

        #region VARIABLES
        protected bool m_bModePreview;
        protected bool m_bFirstPage;
        protected bool m_bPressButtonPrint;
        /// <summary>
        /// These hold the heights cached by the last GetTitleRect, GetSubTitleRect and
        /// GetFooterRect calls and are read by the rectangles computed after them; ResetPrintArea
        /// sets them to zero.
        /// </summary>
        private int m_nTitleHeight;
        private int m_nSubTitleHeight;
        private int m_nFooterHeight;
        protected int m_nCurPage;
        /// <summary>
        /// These are subtracted from the position of every area rectangle; the constructor sets
        /// both to 0, so they shift areas only when a derived class changes them.
        /// </summary>
        protected int m_nMinMarginLeft;
        protected int m_nMinMarginTop;

        /// <summary>
        /// Margins are in PrintUnit; the default of 1.0 inch becomes 100 logical units.
        /// </summary>
        private double m_dPrintMarginLeft = 1.0;
        private double m_dPrintMarginRight = 1.0;
        private double m_dPrintMarginTop = 1.0;
        private double m_dPrintMarginBottom = 1.0;
        /// <summary>
        /// Offsets add space to the title, subtitle and footer bands. They are cast straight to int
        /// and used as logical units, not converted from PrintUnit.
        /// </summary>
        private double m_dTitleOffset;
        private double m_dSubTitleOffset;
        private double m_dOffsetFooter;

        private string m_strPrintTitle = string.Empty;
        private string m_strPrintSubTitle = string.Empty;
        private string m_strPrintFooter = string.Empty;

        private Font m_fntPrintTitleFont;
        private Font m_fntPrintSubTitleFont;
        private Font m_fntPrintFooterFont;

        private enumPrintUnit m_enumPrintUnit = enumPrintUnit.Inch;
        #endregion

        #region PROPERTIES
        public bool ModePreview
        {
            get
            {
                return m_bModePreview;
            }
            set
            {
                m_bModePreview = value;
            }
        }

        /// <summary>
        /// Changing the unit alone reinterprets the stored numbers; call ChangePrintUnit with the
        /// old and new unit to rescale them as well.
        /// </summary>
        public enumPrintUnit PrintUnit
        {
            get
            {
                return m_enumPrintUnit;
            }
            set
            {
                m_enumPrintUnit = value;
            }
        }

        public double PrintTitleOffset
        {
            get
            {
                return m_dTitleOffset;
            }
            set
            {
                m_dTitleOffset = value;
            }
        }

        public string PrintTitle
        {
            get
            {
                return m_strPrintTitle;
            }
            set
            {
                m_strPrintTitle = value;
            }
        }

        public string PrintSubTitle
        {
            get
            {
                return m_strPrintSubTitle;
            }
            set
            {
                m_strPrintSubTitle = value;
            }
        }

        public Font PrintTitleFont
        {
            get
            {
                return m_fntPrintTitleFont;
            }
            set
            {
                m_fntPrintTitleFont = value;
            }
        }

        public double PrintSubTitleOffset
        {
            get
            {
                return m_dSubTitleOffset;
            }
            set
            {
                m_dSubTitleOffset = value;
            }
        }

        public Font PrintSubTitleFont
        {
            get
            {
                return m_fntPrintSubTitleFont;
            }
            set
            {
                m_fntPrintSubTitleFont = value;
            }
        }

        public double PrintFooterOffset
        {
            get
            {
                return m_dOffsetFooter;
            }
            set
            {
                m_dOffsetFooter = value;
            }
        }

        public string PrintFooter
        {
            get
            {
                return m_strPrintFooter;
            }
            set
            {
                m_strPrintFooter = value;
            }
        }

        public Font PrintFooterFont
        {
            get
            {
                return m_fntPrintFooterFont;
            }
            set
            {
                m_fntPrintFooterFont = value;
            }
        }

        public double PrintMarginLeft
        {
            get
            {
                return m_dPrintMarginLeft;
            }
            set
            {
                m_dPrintMarginLeft = value;
            }
        }

        public double PrintMarginRight
        {
            get
            {
                return m_dPrintMarginRight;
            }
            set
            {
                m_dPrintMarginRight = value;
            }
        }

        public double PrintMarginTop
        {
            get
            {
                return m_dPrintMarginTop;
            }
            set
            {
                m_dPrintMarginTop = value;
            }
        }

        public double PrintMarginBottom
        {
            get
            {
                return m_dPrintMarginBottom;
            }
            set
            {
                m_dPrintMarginBottom = value;
            }
        }
        #endregion // PROPERTIES

        #region CONSTRUCTEUR
        public zalvevikPrintDocument()
            : base()
        {
            m_bModePreview = false;
            m_bFirstPage = true;
            m_bPressButtonPrint = true;
            m_nCurPage = 0;
            m_nMinMarginLeft = 0;
            m_nMinMarginTop = 0;
        }
        #endregion // CONSTRUCTEUR

        #region METHODS
        protected override void OnBeginPrint(System.Drawing.Printing.PrintEventArgs ev)
        {
            // Only forwards to PrintDocument, which raises BeginPrint.
            base.OnBeginPrint(ev);
        }

        protected override void OnPrintPage(System.Drawing.Printing.PrintPageEventArgs ev)
        {
            // Only forwards, so drawing is left to PrintPage handlers.
            base.OnPrintPage(ev);
        }

        private int AdjustHeight()
        {
            return Convert.ToInt32(0);
        }

        /// <summary>
        /// Pulls rcRect back inside rcBounds. A start past the bottom or right edge is moved onto
        /// that edge, and an overrun is trimmed to the bounds size minus the start: for bounds of
        /// 850 x 1100 and a rectangle at Y 1050 with height 100, the height becomes 1100 - 1050 =
        /// 50. If the result is still not contained, for example because X or Y is negative, rcRect
        /// becomes Rectangle.Empty.
        /// </summary>
        private void AdjustRect(System.Drawing.Rectangle rcBounds, ref System.Drawing.Rectangle rcRect)
        {
            if (rcRect.Y > rcBounds.Y + rcBounds.Height)
            {
                rcRect.Y = rcBounds.Y + rcBounds.Height;
            }
            if (rcRect.Y + rcRect.Height > rcBounds.Y + rcBounds.Height)
            {
                rcRect.Height = rcBounds.Height - rcRect.Y;
            }
            if (rcRect.X > rcBounds.X + rcBounds.Width)
            {
                rcRect.X = rcBounds.X + rcBounds.Width;
            }
            if (rcRect.X + rcRect.Width > rcBounds.X + rcBounds.Width)
            {
                rcRect.Width = rcBounds.Width - rcRect.X;
            }
            if (!rcBounds.Contains(rcRect))
            {
                rcRect = Rectangle.Empty;
            }
        }

        /// <summary>
        /// Returns 0, so subtracting it from the area widths below changes nothing.
        /// </summary>
        private int AdjustWidth()
        {
            return Convert.ToInt32(0);
        }

        /// <summary>
        /// Rescales every margin of printDoc from oldUnit to newUnit by way of inches, and leaves
        /// PrintUnit itself unchanged. The title, subtitle and footer offsets are logical units
        /// and stay as they are. For 1.0 Inch to Cm, 1.0 times 2.54 gives 2.54. For 25.4 Mm to
        /// Cm, 25.4 / 25.4 gives 1.0 inch, which times 2.54 gives 2.54. A target of Inch keeps the
        /// factor at 1.0.
        /// </summary>
        public static void ChangePrintUnit(zalvevikPrintDocument printDoc, enumPrintUnit oldUnit, enumPrintUnit newUnit)
        {
            double dDivise = 1.0;

            if (oldUnit != newUnit)
            {
                if (newUnit == enumPrintUnit.Cm)
                {
                    dDivise = CM_TO_INCH; // Cm
                }
                else if (newUnit == enumPrintUnit.Mm)
                {
                    dDivise = MM_TO_INCH; // Mm
                }
                printDoc.PrintMarginBottom = zalvevikPrintDocument.ConvertToInch(printDoc.PrintMarginBottom, oldUnit) * dDivise;
                printDoc.PrintMarginLeft = zalvevikPrintDocument.ConvertToInch(printDoc.PrintMarginLeft, oldUnit) * dDivise;
                printDoc.PrintMarginRight = zalvevikPrintDocument.ConvertToInch(printDoc.PrintMarginRight, oldUnit) * dDivise;
                printDoc.PrintMarginTop = zalvevikPrintDocument.ConvertToInch(printDoc.PrintMarginTop, oldUnit) * dDivise;
            }
        }

        /// <summary>
        /// Any unit other than Cm or Mm is taken as already being in inches.
        /// </summary>
        private static double ConvertToInch(double nNumber, enumPrintUnit enumUnit)
        {
            double dReturn = 0.0;

            if (enumUnit == enumPrintUnit.Cm)
            {
                dReturn = (double)nNumber / CM_TO_INCH; // Cm
            }
            else if (enumUnit == enumPrintUnit.Mm)
            {
                dReturn = (double)nNumber / MM_TO_INCH; // Mm
            }
            else
            {
                dReturn = (double)nNumber;// Inch
            }
            return dReturn;
        }

        /// <summary>
        /// Converts a length in the current PrintUnit to hundredths of an inch. Convert.ToInt32
        /// rounds to the nearest integer, with halves going to even: 2.5 cm is about 0.984 inch, or
        /// 98.4 units, and returns 98.
        /// </summary>
        private int ConvertToULogicals(double nNumber)
        {
            return Convert.ToInt32(zalvevikPrintDocument.ConvertToInch(nNumber, PrintUnit) * INCH_TO_ULOGICAL);
        }

        /// <summary>
        /// A fixed minimum top offset of 12 units; GetLeftOffset uses 25. Neither depends on the
        /// page passed in.
        /// </summary>
        private int GetTopOffset(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            return Convert.ToInt32(12);
        }

        private int GetLeftOffset(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            return Convert.ToInt32(25);
        }

        /// <summary>
        /// This works out to page height minus (page height - 36) minus 12, which is 24 units for
        /// any page: for example, 1100 - 1064 - 12 = 24.
        /// </summary>
        private int GetBottomOffset(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nWidth;
            int nMaxPrint;
            int nOffset;

            nWidth = pdc.PageBounds.Height;
            nMaxPrint = GetMaxPrintHeight(pdc);
            nOffset = GetTopOffset(pdc);
            return nWidth - nMaxPrint - nOffset;
        }

        /// <summary>
        /// By the same arithmetic, this is width minus (width - 25) minus 25, which is always 0.
        /// </summary>
        private int GetRightOffset(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nWidth;
            int nMaxPrint;
            int nOffset;

            nWidth = pdc.PageBounds.Width;
            nMaxPrint = GetMaxPrintWidth(pdc);
            nOffset = GetLeftOffset(pdc);
            return nWidth - nMaxPrint - nOffset;
        }

        /// <summary>
        /// Page height less three top offsets, that is, height - 36.
        /// </summary>
        private int GetMaxPrintHeight(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nAdjHeight;

            nAdjHeight = Convert.ToInt32(0);
            return pdc.PageBounds.Height - GetTopOffset(pdc) * 3 - nAdjHeight;
        }

        private int GetMaxPrintWidth(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nAdjWidth;

            nAdjWidth = Convert.ToInt32(0);
            return pdc.PageBounds.Width - GetLeftOffset(pdc) - nAdjWidth;
        }

        /// <summary>
        /// The title band height is the offset truncated to int, plus the measured text height
        /// truncated and 10 units of padding when the title is not empty. With offset 5 and text
        /// measuring 18.6, the result is 5 + 18 + 10 = 33. PrintTitleFont must be set whenever
        /// PrintTitle is not empty, because MeasureString rejects a null font.
        /// </summary>
        private int GetTitleHeight(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nReturn;

            nReturn = (int)PrintTitleOffset;
            if (PrintTitle != string.Empty)
            {
                nReturn += (int)pdc.Graphics.MeasureString(PrintTitle, PrintTitleFont).Height + 10;
            }
            return nReturn;
        }

        /// <summary>
        /// GetSubTitleHeight and GetFooterHeight apply the same rule as the title to their own
        /// text, font and offset.
        /// </summary>
        private int GetSubTitleHeight(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nReturn;

            nReturn = (int)PrintSubTitleOffset;
            if (PrintSubTitle != string.Empty)
            {
                nReturn += (int)pdc.Graphics.MeasureString(PrintSubTitle, PrintSubTitleFont).Height + 10;
            }
            return nReturn;
        }

        private int GetFooterHeight(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nReturn;

            nReturn = (int)PrintFooterOffset;
            if (PrintFooter != string.Empty)
            {
                nReturn += (int)pdc.Graphics.MeasureString(PrintFooter, PrintFooterFont).Height + 10;
            }
            return nReturn;
        }

        /// <summary>
        /// Top margin in logical units, with a negative PrintMarginTop treated as 0 and a result
        /// never below the 12-unit top offset: 1 inch gives 100, while 0.05 inch gives 5 and so
        /// returns 12.
        /// </summary>
        private int GetTopMargin(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            double nPrintMarginTop;
            int nLogicalMarginTop;
            int nRetour;

            nPrintMarginTop = Math.Max(PrintMarginTop, 0.0);
            nLogicalMarginTop = ConvertToULogicals(nPrintMarginTop);
            nRetour = Math.Max(GetTopOffset(pdc), nLogicalMarginTop);
            return nRetour;
        }

        /// <summary>
        /// Works like the top margin, with a minimum of 24 units from GetBottomOffset.
        /// </summary>
        private int GetBottomMargin(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            double nPrintMarginBottom;
            int nLogicalPrintMarginBottom;
            int nRetour;
            nPrintMarginBottom = Math.Max(PrintMarginBottom, 0.0);
            nLogicalPrintMarginBottom = ConvertToULogicals(nPrintMarginBottom);
            nRetour = Math.Max(GetBottomOffset(pdc), nLogicalPrintMarginBottom);
            return nRetour;
        }

        /// <summary>
        /// Returns at least 25 units; a negative margin is not clamped first, but the minimum still
        /// wins.
        /// </summary>
        private int GetPrintMarginLeft(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nLogicalPrintMarginLeft;
            int nLogicalLeftOffset;

            nLogicalPrintMarginLeft = ConvertToULogicals(PrintMarginLeft);
            nLogicalLeftOffset = GetLeftOffset(pdc);
            return Math.Max(nLogicalLeftOffset, nLogicalPrintMarginLeft);
        }

        /// <summary>
        /// The minimum is 0, so a negative right margin counts as 0.
        /// </summary>
        private int GetPrintMarginRight(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            int nLogicalPrintMarginRight;
            int nLogicalRightOffset;

            nLogicalPrintMarginRight = ConvertToULogicals(PrintMarginRight);
            nLogicalRightOffset = 0;
            return Math.Max(nLogicalRightOffset, nLogicalPrintMarginRight);
        }

        /// <summary>
        /// Measures the title and caches its height for the subtitle and data areas, then places
        /// the band at the top margin, spanning the page width less both side margins. On an 850 x
        /// 1100 page with 1-inch margins and a 33-unit title, this gives X 100, Y 100, width 850 -
        /// 100 - 100 = 650 and height 33.
        /// </summary>
        public Rectangle GetTitleRect(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            Rectangle rc = Rectangle.Empty;

            m_nTitleHeight = GetTitleHeight(pdc);

            rc.Y = GetTopMargin(pdc);
            rc.Height = m_nTitleHeight;
            rc.X = GetPrintMarginLeft(pdc);
            rc.Width = Math.Max(pdc.PageBounds.Width - rc.X - GetPrintMarginRight(pdc) - AdjustWidth(), 0);
            rc.Offset(-m_nMinMarginLeft, -m_nMinMarginTop);
            if (!pdc.PageBounds.Contains(rc))
            {
                AdjustRect(pdc.PageBounds, ref rc);
            }

            return rc;
        }

        /// <summary>
        /// This is the same band shifted down by the title height cached from the last GetTitleRect
        /// call; after ResetPrintArea, with no title call since, it sits at the top margin.
        /// </summary>
        public Rectangle GetSubTitleRect(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            Rectangle rc = Rectangle.Empty;

            m_nSubTitleHeight = GetSubTitleHeight(pdc);

            rc.Y = GetTopMargin(pdc);
            rc.Height = m_nSubTitleHeight;
            rc.X = GetPrintMarginLeft(pdc);
            rc.Width = Math.Max(pdc.PageBounds.Width - rc.X - GetPrintMarginRight(pdc) - AdjustWidth(), 0);
            rc.Offset(-m_nMinMarginLeft, -m_nMinMarginTop);
            rc.Offset(0, m_nTitleHeight);
            if (!pdc.PageBounds.Contains(rc))
            {
                AdjustRect(pdc.PageBounds, ref rc);
            }

            return rc;
        }

        /// <summary>
        /// Uses all three cached heights without measuring, so it must follow the title, subtitle
        /// and footer calls for the page. With page height 1100, top and bottom margins of 100,
        /// title 33, subtitle 20 and footer 30, the area starts at 100 + 33 + 20 = 153 and its
        /// height is 900 - 30 - 33 - 20 = 817.
        /// </summary>
        public Rectangle GetDataRect(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            Rectangle rc = Rectangle.Empty;

            rc.Y = GetTopMargin(pdc);
            rc.Height = Math.Max(pdc.PageBounds.Height - rc.Y - GetBottomMargin(pdc), 0);
            rc.X = GetPrintMarginLeft(pdc);
            rc.Width = Math.Max(pdc.PageBounds.Width - rc.X - GetPrintMarginRight(pdc) - AdjustWidth(), 0);
            rc.Offset(-m_nMinMarginLeft, -m_nMinMarginTop);
            rc.Height -= m_nFooterHeight;
            rc.Y += m_nTitleHeight;
            rc.Height -= m_nTitleHeight;
            rc.Y += m_nSubTitleHeight;
            rc.Height -= m_nSubTitleHeight;
            if (!pdc.PageBounds.Contains(rc))
            {
                AdjustRect(pdc.PageBounds, ref rc);
            }
            return rc;
        }

        /// <summary>
        /// Anchors the footer above the bottom margin and caches its height for GetDataRect, so
        /// 1100 - (100 + 30) gives Y 970. The top is clamped to 0 when the margin and footer
        /// together exceed the page.
        /// </summary>
        public Rectangle GetFooterRect(System.Drawing.Printing.PrintPageEventArgs pdc)
        {
            Rectangle rc = Rectangle.Empty;
            int nLimit;

            m_nFooterHeight = GetFooterHeight(pdc);
            nLimit = GetBottomMargin(pdc) + m_nFooterHeight;

            rc.Y = Math.Max(pdc.PageBounds.Height - nLimit, 0);
            rc.Height = m_nFooterHeight;
            rc.X = GetPrintMarginLeft(pdc);
            rc.Width = Math.Max(pdc.PageBounds.Width - rc.X - GetPrintMarginRight(pdc) - AdjustWidth(), 0);
            rc.Offset(-m_nMinMarginLeft, -m_nMinMarginTop);
            if (!pdc.PageBounds.Contains(rc))
            {
                AdjustRect(pdc.PageBounds, ref rc);
            }
            return rc;
        }

        /// <summary>
        /// Measures a title band for a given font and offset without keeping them. The current
        /// font, offset and text are saved, an empty title is replaced by fixed text so that one
        /// line is measured, and all three are restored afterwards. The measured height still stays
        /// cached in m_nTitleHeight, so later subtitle and data areas use it.
        /// </summary>
        public Rectangle GetTitleRect(System.Drawing.Printing.PrintPageEventArgs pdc, Font fntTitle, int nTitleOffset)
        {
            Rectangle rcReturn = Rectangle.Empty;

            Font old_fntTitle = PrintTitleFont;
            double old_nTitleOffset = PrintTitleOffset;
            string old_strPrintTitle;

            old_strPrintTitle = PrintTitle;
            if (PrintTitle == string.Empty)
            {
                PrintTitle = "Zalvevik";
            }

            PrintTitleFont = fntTitle;
            PrintTitleOffset = nTitleOffset;
            rcReturn = GetTitleRect(pdc);

            PrintTitle = old_strPrintTitle;

            PrintTitleFont = old_fntTitle;
            PrintTitleOffset = old_nTitleOffset;

            return rcReturn;
        }

        /// <summary>
        /// Follows the same save, measure and restore steps as the title overload;
        /// m_nSubTitleHeight keeps the measured height.
        /// </summary>
        public Rectangle GetSubTitleRect(System.Drawing.Printing.PrintPageEventArgs pdc, Font fntSubTitle, int nSubTitleOffset)
        {
            Rectangle rcReturn = Rectangle.Empty;

            Font old_fntSubTitle = PrintSubTitleFont;
            double old_nSubTitleOffset = PrintSubTitleOffset;
            string old_strPrintSubTitle;

            old_strPrintSubTitle = PrintSubTitle;
            if (PrintSubTitle == string.Empty)
            {
                PrintSubTitle = "Zalvevik";
            }

            PrintSubTitleFont = fntSubTitle;
            PrintSubTitleOffset = nSubTitleOffset;
            rcReturn = GetSubTitleRect(pdc);

            PrintSubTitle = old_strPrintSubTitle;

            PrintSubTitleFont = old_fntSubTitle;
            PrintSubTitleOffset = old_nSubTitleOffset;
            return rcReturn;
        }

        /// <summary>
        /// Follows the same steps for the footer; m_nFooterHeight keeps the measured height for
        /// GetDataRect.
        /// </summary>
        public Rectangle GetFooterRect(System.Drawing.Printing.PrintPageEventArgs pdc, Font fntFooter, int nFooterOffset)
        {
            Rectangle rcReturn = Rectangle.Empty;

            Font old_fntFooter = PrintFooterFont;
            double old_nFooterOffset = PrintFooterOffset;
            string old_strPrintFooter;

            old_strPrintFooter = PrintFooter;
            if (PrintFooter == string.Empty)
            {
                PrintFooter = "Zalvevik";
            }

            PrintFooterFont = fntFooter;
            PrintFooterOffset = nFooterOffset;
            rcReturn = GetFooterRect(pdc);

            PrintFooter = old_strPrintFooter;

            PrintFooterFont = old_fntFooter;
            PrintFooterOffset = old_nFooterOffset;

            return rcReturn;
        }

        /// <summary>
        /// Zeroes the cached heights, so until the bands are measured again GetDataRect spans the
        /// full space between the margins and the subtitle sits at the top margin.
        /// </summary>
        public void ResetPrintArea()
        {
            m_nTitleHeight = 0;
            m_nSubTitleHeight = 0;
            m_nFooterHeight = 0;
        }

        #endregion //METHODE
    }
}
