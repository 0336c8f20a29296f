/*
 * Holds one column's cell appearance: colours, font, fill type, alignments, check box style and
 * word wrap. A setter raises PropertyChanged, naming a Property value, only when its value
 * actually changes. The XML constructor resets to defaults and then applies each element whose
 * name it recognises. XMLString writes only the non-default values, wrapped in a FORMAT element,
 * so an all-default format gives an empty string. ColumnFormatConverter lets a property grid
 * expand the object into its own properties.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Xml;
using System.Runtime.CompilerServices;
using Zalvevik.Conversion;

namespace Zalvevik.WinControl
{
  #region ColumnFormat

  /// <summary>
  /// Returns the value's own properties, so the designer shows its members as child rows.
  /// </summary>
  internal class ColumnFormatConverter : TypeConverter
  {
    public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] filter)
    {
      return TypeDescriptor.GetProperties(value, filter);
    }

    public override bool GetPropertiesSupported(ITypeDescriptorContext context)
    {
      return true;
    }
  }

  [TypeConverter(typeof(ColumnFormatConverter))]
  [Description("Column Format Description")]
  [DefaultEvent("PropertyChanged")]
  public class zalvevikColumnFormat
  {
    #region Properties
    /// <summary>
    /// Tells PropertyChanged subscribers which setting changed.
    /// </summary>
    public enum Property
    {
      BackColor,
      BackColorTo,
      CheckBox,
      FillType,
      Font,
      ForeColor,
      Image,
      ImageAlign,
      TextAlign,
      CheckAlign,
      WordWrap,
    }

    public delegate void PropChangeHandler(zalvevikColumnFormat item, Property prop);

    /// <summary>
    /// Backing delegate for PropertyChanged. Add and remove are Synchronized, so concurrent
    /// subscriptions on one instance are serialised on the instance lock.
    /// </summary>
    private PropChangeHandler m_eventPropertyChanged;
    public event PropChangeHandler PropertyChanged
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { m_eventPropertyChanged += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { m_eventPropertyChanged -= value; }
    }

    public zalvevikColumnFormat()
    {
      this.SetDefaults();
    }

    /// <summary>
    /// Values are assigned through the setters, but no handler can be attached yet, so no events
    /// reach anyone. Unknown element names are ignored. When a name repeats, the last element wins.
    /// </summary>
    public zalvevikColumnFormat(System.Xml.XmlNodeList xmlNodes)
    {
      int iterNodes = 0;
      int iLoopNodes = 0;
      string strName = "";
      string strValue = "";
      XmlNode node = null;

      SetDefaults();
      iLoopNodes = xmlNodes.Count;

      for (iterNodes = 0; iterNodes < iLoopNodes; iterNodes++)
      {
        node = xmlNodes[iterNodes];
        // Upper-casing makes element names case-insensitive, so "backColor" and "BACKCOLOR" both
        // match.
        strName = node.Name.ToUpper();
        strValue = node.InnerText;

        if (strName == "BACKCOLOR")
        {
          this.BackColor = zalvevikConvert.StringToColor(strValue);
        }

        if (strName == "BACKCOLORTO")
        {
          this.BackColorTo = zalvevikConvert.StringToColor(strValue);
        }
        if (strName == "CHECKALIGN")
        {
          this.CheckAlign = zalvevikConvert.StringToAlignment(strValue);
        }
        if (strName == "CHECKBOX")
        {
          // Any other text, including an empty one, leaves the style at None.
          if (strValue.ToUpper() == "CUSTOM")
          {
            this.CheckBox = enumCheckBox.Custom;
          }
          else if (strValue.ToUpper() == "FLAT")
          {
            this.CheckBox = enumCheckBox.Flat;
          }
          else if (strValue.ToUpper() == "STANDARD")
          {
            this.CheckBox = enumCheckBox.Standard;
          }
          else if (strValue.ToUpper() == "SYSTEM")
          {
            this.CheckBox = enumCheckBox.System;
          }
          else
          {
            this.CheckBox = enumCheckBox.None;
          }
        }
        if (strName == "FILLTYPE")
        {
          this.FillType = zalvevikConvert.StringToFillType(strValue);
        }
        if (strName == "FONT")
        {
          this.Font = zalvevikConvert.StringToFont(strValue);
        }
        if (strName == "FORECOLOR")
        {
          this.ForeColor = zalvevikConvert.StringToColor(strValue);
        }

        if (strName == "IMAGEALIGN")
        {
          this.ImageAlign = zalvevikConvert.StringToAlignment(strValue);
        }

        if (strName == "TEXTALIGN")
        {
          this.TextAlign = zalvevikConvert.StringToAlignment(strValue);
        }
        if (strName == "WORDWRAP")
        {
          // Convert.ToBoolean accepts only "true" or "false" in any case. Other text throws a
          // FormatException and ends the whole construction.
          this.WordWrap = Convert.ToBoolean(strValue);
        }
      }
    }

    [DefaultValue(typeof(System.Drawing.Color), "Empty"), Category("Cell"), Description("Determines the background color of the cell.")]
    public System.Drawing.Color BackColor
    {
      get { return m_clrBackColor; }
      // Each setter compares first: assigning the current value raises nothing, and a new value is
      // stored before the event fires, so handlers read the updated state.
      set { if (m_clrBackColor != value) { m_clrBackColor = value; OnPropertyChanged(Property.BackColor); } }
    }

    [DefaultValue(typeof(System.Drawing.Color), "Empty"), Category("Cell"), Description("Determines the secondary background color of the cell.")]
    public System.Drawing.Color BackColorTo
    {
      get { return m_clrBackColorTo; }
      set { if (m_clrBackColorTo != value) { m_clrBackColorTo = value; OnPropertyChanged(Property.BackColorTo); } }
    }


    [DefaultValue(enumAlignment.Default), Category("Cell"), Description("Determines the check box alignment.")]
    public enumAlignment CheckAlign
    {
      get { return m_enumCheckAlign; }
      set { if (m_enumCheckAlign != value) { m_enumCheckAlign = value; OnPropertyChanged(Property.CheckAlign); } }
    }

    [DefaultValue(enumCheckBox.None), Category("Cell"), Description("Determines the check box styles.")]
    public enumCheckBox CheckBox
    {
      get { return m_enumCheckBox; }
      set { if (m_enumCheckBox != value) { m_enumCheckBox = value; OnPropertyChanged(Property.CheckBox); } }
    }

    [DefaultValue(enumFillType.Default), Category("Cell"), Description("Determines the fill type for the cell.")]
    public virtual enumFillType FillType
    {
      get { return m_enumFillType; }
      set { if (m_enumFillType != value) { m_enumFillType = value; OnPropertyChanged(Property.FillType); } }
    }

    [DefaultValue(null), Category("Cell"), Description("Determines the font for the text in the cell.")]
    public Font Font
    {
      get { return m_fntFont; }
      set { if (m_fntFont != value) { m_fntFont = value; OnPropertyChanged(Property.Font); } }
    }

    [DefaultValue(typeof(System.Drawing.Color), "Empty"), Category("Cell"), Description("Determines the foreground color of the cell.")]
    public System.Drawing.Color ForeColor
    {
      get { return m_clrForeColor; }
      set { if (m_clrForeColor != value) { m_clrForeColor = value; OnPropertyChanged(Property.ForeColor); } }
    }

    [DefaultValue(enumAlignment.Default), Category("Cell"), Description("Determines the image alignment for the cell.")]
    public enumAlignment ImageAlign
    {
      get { return m_enumImageAlign; }
      set { if (m_enumImageAlign != value) { m_enumImageAlign = value; OnPropertyChanged(Property.ImageAlign); } }
    }


    [DefaultValue(enumAlignment.Default), Category("Cell"), Description("Determines the text alignment for the cell.")]
    public enumAlignment TextAlign
    {
      get { return m_enumTextAlign; }
      set { if (m_enumTextAlign != value) { m_enumTextAlign = value; OnPropertyChanged(Property.TextAlign); } }
    }

    [DefaultValue(false), Category("Cell"), Description("Determines whether a multiline text automatically wraps words to the beginning of the next line when necessary.")]
    public bool WordWrap
    {
      get { return m_bWordWrap; }
      set { if (m_bWordWrap != value) { m_bWordWrap = value; OnPropertyChanged(Property.WordWrap); } }
    }

    [DesignerSerializationVisibility(DesignerSerializationVisibility.
      Hidden), Localizable(true), Bindable(false), Category("XML"), Description("Determines the XML based description of the class."),
    Browsable(false)]
    public string XMLString
    {
      // Example: BackColor set and WordWrap true, everything else default, gives a FORMAT element
      // holding a BackColor line and a WordWrap line, each ending in CRLF.
      get
      {
        string strValue = "";

        if (this.BackColor != Color.Empty)
        {
          strValue += "<BackColor>" + zalvevikConvert.ColorToString(this.BackColor) + "</BackColor>\r\n";
        }

        if (this.BackColorTo != Color.Empty)
        {
          strValue += "<BackColorTo>" + zalvevikConvert.ColorToString(this.BackColorTo) + "</BackColorTo>\r\n";
        }

        if (this.CheckAlign != enumAlignment.Default)
        {
          strValue += "<CheckAlign>" + CheckAlign.ToString() + "</CheckAlign>\r\n";
        }

        if (this.CheckBox != enumCheckBox.None)
        {
          strValue += "<CheckBox>" + CheckBox.ToString() + "</CheckBox>\r\n";
        }

        if (this.FillType != enumFillType.Default)
        {
          strValue += "<FillType>" + FillType.ToString() + "</FillType>\r\n";
        }

        if (this.Font != null)
        {
          strValue += "<Font>" + zalvevikConvert.FontToString(this.Font) + "</Font>\r\n";
        }

        if (this.ForeColor != Color.Empty)
        {
          strValue += "<ForeColor>" + zalvevikConvert.ColorToString(this.ForeColor) + "</ForeColor>\r\n";
        }

        if (this.ImageAlign != enumAlignment.Default)
        {
          strValue += "<ImageAlign>" + ImageAlign.ToString() + "</ImageAlign>\r\n";
        }

        if (this.TextAlign != enumAlignment.Default)
        {
          strValue += "<TextAlign>" + TextAlign.ToString() + "</TextAlign>\r\n";
        }

        if (this.WordWrap)
        {
          // bool.ToString gives "True", which Convert.ToBoolean in the XML constructor reads back.
          strValue += "<WordWrap>" + WordWrap.ToString() + "</WordWrap>\r\n";
        }

        if (strValue.Length > 0)
        {
          strValue = "<FORMAT>\r\n" + strValue + "</FORMAT>\r\n";
        }

        return strValue;
      }
      set {; }
    }
    #endregion

    #region Members
    private bool m_bWordWrap;
    private Color m_clrBackColor;
    private Color m_clrBackColorTo;
    private Color m_clrForeColor;
    private Font m_fntFont;
    private enumAlignment m_enumTextAlign;
    private enumAlignment m_enumImageAlign;
    private enumAlignment m_enumCheckAlign;
    private enumCheckBox m_enumCheckBox;
    private enumFillType m_enumFillType;
    #endregion

    #region SetDefaults
    /// <summary>
    /// Writes the fields directly, bypassing the setters, so resetting never raises
    /// PropertyChanged.
    /// </summary>
    [Bindable(false), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.
    Hidden), Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
    private void SetDefaults()
    {
      m_bWordWrap = false;
      m_clrBackColor = Color.Empty;
      m_clrBackColorTo = Color.Empty;
      m_clrForeColor = Color.Empty;
      m_fntFont = null;
      m_enumFillType = enumFillType.Default;
      m_enumImageAlign = enumAlignment.Default;
      m_enumTextAlign = enumAlignment.Default;
      m_enumCheckAlign = enumAlignment.Default;
      m_enumCheckBox = enumCheckBox.None;
    }
    #endregion

    /// <summary>
    /// Calls every subscriber in the order they were added, passing this instance and the changed
    /// property. It is public and virtual, so callers and subclasses can raise or extend it.
    /// </summary>
    public virtual void OnPropertyChanged(Property prop)
    {
      if (m_eventPropertyChanged != null) m_eventPropertyChanged(this, prop);
    }
  }
  #endregion 

}
