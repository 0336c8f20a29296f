/*
 * zalvevikPrintPreview is a print preview dialog that takes its caption from the constructor, uses
 * a fixed 3D border and opens maximized. PropertiesPrint is a settings holder for the title,
 * subtitle and footer text, their fonts, colours, alignments and offsets, a print unit and four
 * margins. It only stores values; nothing here reads them or ties the two classes together.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace Zalvevik.Printing
{
  public class zalvevikPrintPreview : PrintPreviewDialog
  {
    /// <summary>
    /// The border and window state are set in the constructor, before the dialog is shown, so it
    /// first appears maximized.
    /// </summary>
    public zalvevikPrintPreview(string strText)
    {
     this.Text = strText;
     this.FormBorderStyle = FormBorderStyle.Fixed3D;

      // For a Form, FindForm returns the form itself, so this maximizes the dialog.
      this.FindForm().WindowState = FormWindowState.Maximized; ;    
    }
  }

  /// <summary>
  /// Every property is a plain store with no checks: null fonts, null strings and negative margins
  /// are kept exactly as assigned.
  /// </summary>
  public class PropertiesPrint
  {
    public PropertiesPrint()
    {;}

    /// <summary>
    /// The fonts start as null and stay null until set.
    /// </summary>
    private Font m_fntPrintTitleFont;
    private Font m_fntPrintSubTitleFont;
    private Font m_fntPrintFooterFont;

    /// <summary>
    /// The offsets start at 0.0.
    /// </summary>
    private double m_dOffsetTitle;
    private double m_dOffsetSubTitle;
    private double m_dOffsetFooter;

    private string m_strPrintTitle = String.Empty;
    private string m_strPrintSubTitle = String.Empty; 
    private string m_strPrintFooter = String.Empty;

    private Point m_pntPrintTitleOffset = Point.Empty;
    private Point m_pntPrintSubTitleOffset = Point.Empty;

    private Color m_clrPrintTitleColor = Color.Black;
    private Color m_clrPrintFooterColor = Color.Black;

    /// <summary>
    /// Defaults: the title is centred, the footer is left-aligned, and both colours are black.
    /// </summary>
    private ContentAlignment m_enumPrintTitleAlign = ContentAlignment.MiddleCenter;
    private ContentAlignment m_enumPrintFooterAlign = ContentAlignment.MiddleLeft;
    private enumPrintUnit m_enumPrintUnit = enumPrintUnit.Inch;

    /// <summary>
    /// The margins start at 1, with PrintUnit starting as Inch. Changing PrintUnit does not convert
    /// the stored margin numbers.
    /// </summary>
    private Double m_dPrintMarginLeft = 1;
    private Double m_dPrintMarginRight = 1;
    private Double m_dPrintMarginTop = 1;
    private Double m_dPrintMarginBottom = 1;

    public string PrintTitle
    {
      get { return m_strPrintTitle; }
      set { m_strPrintTitle = value; }
    }

    public string PrintSubTitle
    {
      get { return m_strPrintSubTitle; }
      set { m_strPrintSubTitle = value; }
    }

    public Font PrintTitleFont
    {
      get { return m_fntPrintTitleFont; }
      set { m_fntPrintTitleFont = value; }
    }

    public Font PrintSubTitleFont
    {
      get { return m_fntPrintSubTitleFont; }
      set { m_fntPrintSubTitleFont = value; }
    }

    public ContentAlignment PrintTitleAlign
    {
      get { return m_enumPrintTitleAlign; }
      set { m_enumPrintTitleAlign = value; }
    }

    public Point PrintTitleOffset
    {
      get { return m_pntPrintTitleOffset; }
      set { m_pntPrintTitleOffset = value; }
    }

    public Point PrintSubTitleOffset
    {
      get { return m_pntPrintSubTitleOffset; }
      set { m_pntPrintSubTitleOffset = value; }
    }

    public Color PrintTitleColor
    {
      get { return m_clrPrintTitleColor; }
      set { m_clrPrintTitleColor = value; }
    }

    public enumPrintUnit PrintUnit
    {
      get { return m_enumPrintUnit; }
      set { m_enumPrintUnit = value; }
    }

    public Double PrintMarginLeft
    {
      get { return m_dPrintMarginLeft; }
      set { m_dPrintMarginLeft = value; }
    }

    public Double PrintMarginRight
    {
      get { return m_dPrintMarginRight; }
      set { m_dPrintMarginRight = value; }
    }

    public Double PrintMarginTop
    {
      get { return m_dPrintMarginTop; }
      set { m_dPrintMarginTop = value; }
    }

    public Double PrintMarginBottom
    {
      get { return m_dPrintMarginBottom; }
      set { m_dPrintMarginBottom = value; }
    }

    public double OffsetTitle
    {
      get { return m_dOffsetTitle; }
      set { m_dOffsetTitle = value; }
    }

    public double OffsetSubTitle
    {
      get { return m_dOffsetSubTitle; }
      set { m_dOffsetSubTitle = value; }
    }

    public double OffsetFooter
    {
      get { return m_dOffsetFooter; }
      set { m_dOffsetFooter = value; }
    }

    public Font PrintFooterFont
    {
      get { return m_fntPrintFooterFont; }
      set { m_fntPrintFooterFont = value; }
    }

    public ContentAlignment PrintFooterAlign
    {
      get { return m_enumPrintFooterAlign; }
      set { m_enumPrintFooterAlign = value; }
    }

    public Color PrintFooterColor
    {
      get { return m_clrPrintFooterColor; }
      set { m_clrPrintFooterColor = value; }
    }

    public string PrintFooter
    {
      get { return m_strPrintFooter; }
      set { m_strPrintFooter = value; }
    }
  }



}
