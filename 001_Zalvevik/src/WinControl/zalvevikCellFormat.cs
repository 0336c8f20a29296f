/*
 * Holds the display settings for one grid column's cells and keeps them in step with listeners and
 * with XML. Every property setter stores a value only when it differs and then raises
 * PropertyChanged through OnPropertyChanged, naming which Property changed. A format is loaded
 * from the child nodes of a saved element through the XmlNodeList constructor and written back
 * through XMLString, which omits any value still at its default so that SetDefaults supplies it
 * again on reload. CellFormatCollection joins the XMLString of each format in list order under one
 * root element and can write the result to a file.
 */
namespace Zalvevik.WinControl
{
    using System.ComponentModel;
    using System.Drawing;
    using System.Text;
    using System.Xml;
    using System;
    using Zalvevik.Conversion;
    using System.IO;

    // <zalvevikCellFormat>
    [
    Description("Cell Format Description"),
    DesignTimeVisible(false),
    ToolboxItem(false),
    TypeConverter(typeof(CellFormatConverter)),
    DefaultProperty("Column"),
    DefaultEvent("PropertyChanged")
    ]
    public class zalvevikCellFormat
	{
		/// <summary>
		/// Identifies the changed setting in each PropertyChanged call; there is one member per
		/// notifying property.
		/// </summary>
		public enum Property
		{
			BackColor,
			BackColorTo,
			Column,
			FillType,
            Font,
			ForeColor,
			ImageIndex,
			ImageAlign,
			TextAlign,
            AlignmentOffset
		}
		public delegate void PropChangeHandler(zalvevikCellFormat item, zalvevikCellFormat.Property prop);
		/// <summary>
		/// Holds the combined handlers of PropertyChanged; it is null while no handler is attached.
		/// </summary>
		private PropChangeHandler m_eventPropertyChanged;
		/// <summary>
		/// In ImageIndex and Column, -1 means unset, and XMLString writes nothing for that value.
		/// </summary>
		private int m_nImageIndex;
		private int m_nColumn;
		private Color m_clrBackColor;
		private Color m_clrBackColorTo;
		private Color m_clrForeColor;
		private Font m_fntFont;
		private enumAlignment m_enumTextAlign;
		private enumAlignment m_enumImageAlign;
		private enumFillType m_enumFillType;
        private Point m_ptAlignmentOffset;

		public event PropChangeHandler PropertyChanged
		{
			add
			{
				// Delegate.Combine appends the handler, so handlers run in the order they were
				// added, and one added twice runs twice.
				m_eventPropertyChanged = (PropChangeHandler) System.Delegate.Combine(m_eventPropertyChanged, value);
			}

			remove
			{
				// Delegate.Remove drops the last matching entry and leaves m_eventPropertyChanged unchanged if the
				// handler is absent; removing the only handler sets m_eventPropertyChanged back to null.
				m_eventPropertyChanged = (PropChangeHandler) System.Delegate.Remove(m_eventPropertyChanged, value);
			}
		}

		public zalvevikCellFormat() : base()
		{
			SetDefaults();
		}

		/// <summary>
		/// Builds a format from the child elements of a saved CELLFORMAT element. Tag names are
		/// upper-cased before matching, so &lt;Column&gt; and &lt;COLUMN&gt; both load, unknown
		/// tags are ignored, and when a tag repeats the last one wins. Values go through the
		/// property setters, but no handler can be attached yet, so no PropertyChanged event is
		/// raised here.
		/// </summary>
		public zalvevikCellFormat(XmlNodeList xmlNodes)
		{
			int i, nmax;
            string strTag, strVal;
            XmlNode xmlNode = null;

            // Defaults are applied first so that any element missing from the XML keeps its
            // default value.
            SetDefaults();

			nmax = xmlNodes.Count;
			for(i=0;i<nmax;i++)
			{
				xmlNode = xmlNodes[i];
				strTag = xmlNode.Name.ToUpper();
				strVal = xmlNode.InnerText;
                if (strTag == "ALIGNMENTOFFSET")
                {
                    AlignmentOffset = zalvevikConvert.StringToPoint(strVal);
                }
                if (strTag == "BACKCOLOR")
				{
					BackColor = zalvevikConvert.StringToColor(strVal);
				}
				if (strTag == "BACKCOLORTO")
				{
					BackColorTo = zalvevikConvert.StringToColor(strVal);
				}
				if (strTag == "COLUMN")
				{
					// Convert.ToInt16 throws on text that is not a whole number or lies outside
					// -32768 to 32767, and that exception leaves the constructor; ImageIndex below
					// is parsed the same way.
					Column = Convert.ToInt16(strVal);
				}
				if (strTag == "FILLTYPE")
				{
					FillType = zalvevikConvert.StringToFillType(strVal);;
				}
				if (strTag == "FONT")
				{
                    Font = zalvevikConvert.StringToFont(strVal);
				}
				if (strTag == "FORECOLOR")
				{
					ForeColor = zalvevikConvert.StringToColor(strVal);
				}
				if (strTag == "IMAGEINDEX")
				{
					ImageIndex = Convert.ToInt16(strVal);
				}
				if (strTag == "IMAGEALIGN")
				{
					ImageAlign = zalvevikConvert.StringToAlignment(strVal);
				}
				if (strTag == "TEXTALIGN")
				{
					TextAlign = zalvevikConvert.StringToAlignment(strVal);
				}
			}
		}

		[
		Localizable(true),
		Browsable(false),
		Bindable(false),
		EditorBrowsable(EditorBrowsableState.Never),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		private void SetDefaults()
		{
			m_nImageIndex = -1;
			m_nColumn = -1;
			m_clrBackColor = Color.Empty;
			m_clrBackColorTo = Color.Empty;
			m_clrForeColor = Color.Empty;
			m_enumFillType = enumFillType.Default;
            m_fntFont = null;
			m_enumImageAlign = enumAlignment.Default;
			m_enumTextAlign = enumAlignment.Default;
            m_ptAlignmentOffset = Point.Empty;
		}

		/// <summary>
		/// Invokes every attached handler with this format and the changed property, and does
		/// nothing when none is attached. Because it is public and virtual, it can also be called
		/// or overridden to raise a notification without any value change.
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			if ( m_eventPropertyChanged != null)
			{
				m_eventPropertyChanged(this, prop);
			}
		}

		[
		Category("Cell"),
        Description("Determines the aligment offset for the cell."),
        DefaultValue(typeof(Point), "0,0")
		]
		public Point AlignmentOffset
		{
			get
			{
                return m_ptAlignmentOffset;
			}
			set
			{
                // Notifies only on a real change, so assigning the current value raises nothing;
                // every setter below follows this rule.
                if (m_ptAlignmentOffset != value)
                {
                    m_ptAlignmentOffset = value;
                    OnPropertyChanged(Property.AlignmentOffset);
                }
			}
		}

		[
		Category("Cell"),
		Description("Determines the background color of the cell."),
		DefaultValue(typeof(Color), "Empty")
		]
		public Color BackColor
		{
			get
			{
				return m_clrBackColor;
			}
			set
			{
				if (m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}
			}
		}

		[
		DefaultValue(typeof(Color), "Empty"),
		Category("Cell"),
		Description("Determines the secondary background color of the cell.")
		]
		public Color BackColorTo
		{
			get
			{
				return m_clrBackColorTo;
			}

			set
			{
				if (m_clrBackColorTo != value)
				{
					m_clrBackColorTo = value;
					OnPropertyChanged(Property.BackColorTo);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the column for the cell format."),
		DefaultValue(-1)
		]
		public int Column
		{
			get
			{
				return m_nColumn;
			}
			set
			{
				if (m_nColumn!= value)
				{
					m_nColumn = value;
					OnPropertyChanged(Property.Column);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the fill type for the cell."),
		DefaultValue(enumFillType.Default)
		]
		public virtual enumFillType FillType
		{
			get
			{
				return m_enumFillType;
			}

			set
			{
				if (m_enumFillType != value)
				{
					m_enumFillType = value;
					OnPropertyChanged(Property.FillType);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the foreground color of the cell."),
		DefaultValue(typeof(Color), "Empty")
		]
		public Color ForeColor
		{
			get
			{
				return m_clrForeColor;
			}
			set
			{
				if (m_clrForeColor!=value)
				{
					m_clrForeColor = value;
					OnPropertyChanged(Property.ForeColor);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the font for the text in the cell.")
		]
		public Font Font
		{
			get
			{
				return m_fntFont;
			}

			set
			{
				// Font does not overload the inequality operator, so this compares references:
				// assigning a new Font with the same face and size still counts as a change and
				// raises PropertyChanged.
				if(m_fntFont != value)
				{
					m_fntFont = value;
					OnPropertyChanged(Property.Font);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the image alignment for the cell."),
		DefaultValue(enumAlignment.Default)
		]
		public enumAlignment ImageAlign
		{
			get
			{
				return m_enumImageAlign;
			}

			set
			{
				if(m_enumImageAlign != value)
				{
					m_enumImageAlign = value;
					OnPropertyChanged(Property.ImageAlign);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the image index for the cell."),
		DefaultValue(-1)
		]
		public int ImageIndex
		{
			get
			{
				return m_nImageIndex;
			}

			set
			{
				if (m_nImageIndex != value)
				{
					m_nImageIndex = value;
					OnPropertyChanged(Property.ImageIndex);
				}
			}
		}

		[
		Category("Cell"),
		Description("Determines the text alignment for the cell."),
		DefaultValue(enumAlignment.Default)
		]
		public enumAlignment TextAlign
		{
			get
			{
				return m_enumTextAlign;
			}

			set
			{
				if (m_enumTextAlign != value)
				{
					m_enumTextAlign = value;
					OnPropertyChanged(Property.TextAlign);
				}
			}
		}

		[
		Category("XML"),
		Localizable(true),
		Browsable(false),
		Bindable(false),
		Description("Determines the XML based description of the class."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public string XMLString
		{
			get
			{
				// Builds one CELLFORMAT element with one child per line, emitting a child only
				// when its value differs from the SetDefaults value. For example, Column 2 and
				// AlignmentOffset (3,4) with everything else at its default give <CELLFORMAT>,
				// <AlignmentOffset>3,4</AlignmentOffset>, <Column>2</Column> and </CELLFORMAT> on
				// separate lines.
				string strVal;

				strVal = "";
				strVal += "<CELLFORMAT>\r\n";

                if (AlignmentOffset != Point.Empty)
                {
                    strVal = strVal + "<AlignmentOffset>" + AlignmentOffset.X.ToString() + "," + AlignmentOffset.Y.ToString() + "</AlignmentOffset>\r\n";
                }

				if (BackColor != Color.Empty)
				{
					strVal = strVal + "<BackColor>" + zalvevikConvert.ColorToString(BackColor) + "</BackColor>\r\n";
				}

				if (BackColorTo != Color.Empty)
				{
					strVal = strVal  + "<BackColorTo>" + zalvevikConvert.ColorToString(BackColorTo) + "</BackColorTo>\r\n";
				}

				if (Column != -1)
				{
					strVal = strVal  + "<Column>" + Column.ToString() + "</Column>\r\n";
				}

				if (FillType != enumFillType.Default)
				{
					strVal = strVal + "<FillType>" + FillType.ToString() + "</FillType>\r\n";
				}

				if (Font != null)
				{
					strVal = strVal  + "<Font>" + zalvevikConvert.FontToString(Font) + "</Font>\r\n";
				}

				if (ForeColor != Color.Empty)
				{
					strVal = strVal  + "<ForeColor>" + zalvevikConvert.ColorToString(ForeColor) + "</ForeColor>\r\n";
				}

				if (ImageAlign != enumAlignment.Default)
				{
					strVal = strVal + "<ImageAlign>" + ImageAlign.ToString() + "</ImageAlign>\r\n";
				}

				if (ImageIndex != -1)
				{
					strVal = strVal + "<ImageIndex>" + ImageIndex.ToString() + "</ImageIndex>\r\n";
				}

				if (TextAlign != enumAlignment.Default)
				{
					strVal = strVal + "<TextAlign>" + TextAlign.ToString() + "</TextAlign>\r\n";
				}
				strVal += "</CELLFORMAT>\r\n";
				return strVal;
			}

			set
			{
			}
		}
	}
    // </zalvevikCellFormat>

    // <CellFormatCollection>
    public class CellFormatCollection : CollectionBaseEvents
    {
        public CellFormatCollection() : base()
        {
        }

        /// <summary>
        /// Returns the position at which the format was stored.
        /// </summary>
        public int Add(zalvevikCellFormat obj)
        {
            return List.Add((zalvevikCellFormat) obj);
        }

        public void Insert(int nIndex, zalvevikCellFormat obj)
        {
            List.Insert(nIndex, (zalvevikCellFormat) obj);
        }

        public void Remove(zalvevikCellFormat obj)
        {
            List.Remove(obj);
        }

        public zalvevikCellFormat this[int nIndex]
        {
            get
            {
                return (zalvevikCellFormat) List[nIndex];
            }

            set
            {
                List[nIndex] = (zalvevikCellFormat) value;
            }
        }

        public int IndexOf(zalvevikCellFormat obj)
        {
            return List.IndexOf(obj);
        }

        [
        Browsable(false),
        Bindable(false),
        Localizable(true),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        Description("Returns the contact collection based on an XML format.")
        ]
        public string XMLString()
        {
            int i;
            string strXML;

            // Starts with an XML declaration, the zalvevikCellFormatXML root and a VER element
            // holding 1, then appends each format's CELLFORMAT element in list order; an empty
            // collection gives just the root and VER.
            strXML = "<?xml version=\"1.0\" encoding=\"utf-8\" ?><zalvevikCellFormatXML>\r\n<VER>1</VER>\r\n";
            for (i=0; i < List.Count; i++)
            {
                zalvevikCellFormat cellFormat;

                cellFormat = (zalvevikCellFormat) List[i];
                strXML = strXML + cellFormat.XMLString;
            }
            strXML = strXML + "</zalvevikCellFormatXML>";
            return strXML;

        }

        /// <summary>
        /// Writes XMLString to the named file and returns true, while an empty name writes nothing
        /// and returns false. A name with no dot anywhere gets .xml added, so "formats" becomes
        /// "formats.xml", but "my.dir\formats" is kept as it is because the dot sits in the folder
        /// name.
        /// </summary>
        public bool WriteXMLFile(string strFileName)
        {
            bool bReturn = false;
            string strXML;

            if (strFileName.Length > 0)
            {
                if (strFileName.Length == 0)
                {
                    strFileName = "zalvevikCellFormat.xml";
                }
                if (strFileName.IndexOf(".") == -1)
                {
                    strFileName = strFileName + ".xml";
                }

                // Any existing file is removed first, so the new content replaces it entirely.
                if (File.Exists(strFileName))
                {
                    File.Delete(strFileName);
                }

                strXML = this.XMLString();
                using (FileStream fsFileName = File.Create(strFileName))
                {
                    Byte[] arrXML = new UTF8Encoding(true).GetBytes(strXML);
                    fsFileName.Write(arrXML, 0 , arrXML.Length);
                    fsFileName.Close();
                }
                bReturn = true;
            }
            return bReturn;
        }
    }
    // </CellFormatCollection>
}
