/*
 * Describes one list column, both its header look and its cell data settings, and reports each
 * change through PropertyChanged with a Property value naming what changed. Most setters raise the
 * event only when the value differs, while Sortable and Format raise it on every assignment.
 * XMLString writes only the settings that differ from the defaults set in SetDefaults, plus the
 * nested format's XML. The XmlNodeList constructor and SetXMLValues reset to those defaults and
 * then apply each child node through ReadXMLNodeData, so absent elements fall back to defaults.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Security;

using Zalvevik.Conversion;


namespace Zalvevik.WinControl
{
	/// <summary>
	/// The TypeConverter attribute ties this type to ColumnItemConverter, which the designer uses
	/// to emit a parameterless constructor call for each item.
	/// </summary>
	[DefaultEvent("PropertyChanged")]
	[DesignTimeVisible(false)]
	[TypeConverter(typeof(ColumnItemConverter))]
	[Description("Column Item Description")]
	[DefaultProperty("Text")]
	[ToolboxItem(false)]
	public class zalvevikColumnItem
	{
		#region Delegate
		/// <summary>
		/// Handlers get the item that changed and which setting changed, so one handler can serve
		/// many items.
		/// </summary>
		public delegate void PropChangeHandler(zalvevikColumnItem item, Property prop);
		public event PropChangeHandler PropertyChanged;
		#endregion

		/// <summary>
		/// Instantiates a new instance of the zalvevikColumnItem class.
		/// </summary>
		public zalvevikColumnItem()
		{
			// The format object is created here because SetDefaults resets every other field but
			// never touches it.
			m_objColmFormat = new zalvevikColumnFormat();

			SetDefaults();
		}
		/// <summary>
		/// Instantiates a new instance of the zalvevikColumnItem class.
		/// </summary>
		/// <param name="strText">Text string for the column.</param>
		public zalvevikColumnItem(string strText)
		{
			m_objColmFormat = new zalvevikColumnFormat();

			SetDefaults();

			// No handler can be attached yet inside a constructor, so setting Text here raises no
			// event.
			Text = strText;
		}
		/// <summary>
		/// Instantiates a new instance of the zalvevikColumnItem class.
		/// </summary>
		/// <param name="strText">String text for the item.</param>
		/// <param name="nWidth">Width for the item.</param>
		public zalvevikColumnItem(string strText, int nWidth)
		{
			m_objColmFormat = new zalvevikColumnFormat();

			SetDefaults();

			Text = strText;
			// Negative widths are clamped to zero, for example -20 becomes 0; the Width setter and
			// the XML path apply no such clamp.
			Width = Math.Max(0, nWidth);
		}
		/// <summary>
		/// Instantiates a new zalvevikColumnItem when passed an XMLNodeList of values
		/// that describe the column item. 
		/// </summary>
		/// <param name="xmlNodes">A node list of XML values.</param>
		public zalvevikColumnItem(System.Xml.XmlNodeList xmlNodes)
		{
			int iCount = xmlNodes.Count;
			
			System.Xml.XmlNode xmlNode = null;

			m_objColmFormat	= new zalvevikColumnFormat();
			
			SetDefaults();

			// Nodes are applied in document order, so a repeated element name leaves the last
			// value, and names ReadXMLNodeData does not know are ignored.
			for (int i = 0; i < iCount; i++)
			{
				xmlNode	     = xmlNodes[i];
				string strName  = xmlNode.Name.ToUpper();
				string strValue = xmlNode.InnerText;

				ReadXMLNodeData(strName, strValue, xmlNode);
			}
		}

		#region XML Methods
		/// <summary>
		/// Resets the item, including a fresh Format, to defaults and then applies the given nodes,
		/// so settings missing from the XML revert instead of keeping their old values. The reset
		/// writes fields directly and raises no events, while each value applied afterwards goes
		/// through its setter and can raise PropertyChanged to handlers already attached.
		/// </summary>
		[Localizable(true), Browsable(false), Bindable(false), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),]
		public void SetXMLValues(System.Xml.XmlNodeList xmlNodes)
		{
			int iCount = xmlNodes.Count;
			System.Xml.XmlNode xmlNode = null;

			m_objColmFormat	= new zalvevikColumnFormat();

			SetDefaults();

			for (int i = 0; i < iCount; i++)
			{
				xmlNode		 = xmlNodes[i];
				string	strName  = xmlNode.Name;
				string	strValue = xmlNode.InnerText;

				ReadXMLNodeData(strName, strValue, xmlNode);
			}
		}

		/// <summary>
		/// Sets the private properties based on the XML node data.
		/// </summary>
		private void ReadXMLNodeData(string strName, string strValue, System.Xml.XmlNode xmlNode)
		{
			// Upper-casing makes element names case-insensitive, so the mixed-case names XMLString
			// writes, such as BackColor, match BACKCOLOR; the checks are independent but at most
			// one can match a given name.
			strName  = strName.ToUpper();

			if (strName == "BACKCOLOR")
			{
				BackColor = zalvevikConvert.StringToColor(strValue);
			}
			if (strName == "BACKCOLORTO")
			{
				BackColorTo = zalvevikConvert.StringToColor(strValue);
			}
			if (strName == "DATATYPE")
			{
				// Data type text is also compared case-insensitively and any unrecognized value
				// falls back to Text; for example "real" gives Real and "Decimal" gives Text.
				if (strValue.ToUpper() == "BOOLEAN")
					DataType = enumDataType.Boolean;
				else if (strValue.ToUpper() == "INTEGER")
					DataType = enumDataType.Integer;
				else if (strValue.ToUpper() == "REAL")
					DataType = enumDataType.Real;
				else if (strValue.ToUpper() == "IMAGE")
					DataType = enumDataType.Image;
				else if (strValue.ToUpper() == "DATETIME")
					DataType = enumDataType.DateTime;
				else DataType = enumDataType.Text;
			}
			if (strName == "FILLTYPE")
			{
				FillType = zalvevikConvert.StringToFillType(strValue);
			}
			if (strName == "FORECOLOR")
			{
				ForeColor = zalvevikConvert.StringToColor(strValue);
			}
			if (strName == "IMAGEALIGN")
			{	
				ImageAlign = zalvevikConvert.StringToAlignment(strValue);
			}
			if (strName == "IMAGEINDEX")
			{
				// Convert.ToInt16 throws on non-numeric text or values outside -32768 to 32767,
				// and nothing here catches it, so the exception leaves the constructor or
				// SetXMLValues with the item partly filled.
				ImageIndex = Convert.ToInt16(strValue);
			}
			if (strName == "LOCKWIDTH")
			{
				// Convert.ToBoolean accepts True or False in any letter case, which matches the
				// bool.ToString output that XMLString writes.
				LockWidth = Convert.ToBoolean(strValue);
			}
			if (strName == "SORTABLE")
			{
				Sortable = Convert.ToBoolean(strValue);
			}
			if (strName == "TEXT")
			{
				Text = strValue;
			}
			if (strName == "WIDTH")
			{
				Width = Convert.ToInt16(strValue);
			}
			if (strName == "TEXTALIGN")
			{
				TextAlign = zalvevikConvert.StringToAlignment(strValue);
			}
			if (strName == "VISIBLE")
			{
				Visible = Convert.ToBoolean(strValue);
			}
			if (strName == "FORMAT")
			{
				// The FORMAT element's children build a new format object; assigning the field
				// directly skips the Format setter, so no Format change event is raised.
				m_objColmFormat = new zalvevikColumnFormat(xmlNode.ChildNodes);
			}
		}
		#endregion

		#region Private Properties & Methods
		/// <summary>
		/// Sets the default values.
		/// </summary>
		[Browsable(false), Localizable(true), Bindable(false), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		EditorBrowsable(EditorBrowsableState.Never)]
		private void SetDefaults()
		{
			// These values match the DefaultValue attributes on the properties and the comparisons
			// XMLString uses to skip defaults, so changing one means changing all three places.
			m_nWidth		= 75;
			m_nImageIndex	= -1;
			m_bLockWidth	= false;
			m_bVisible		= true;
			m_bSortable		= false;
			m_strText		= "";
			m_clrBackColor	= Color.Empty;
			m_clrBackColorTo= Color.Empty;
			m_clrForeColor	= Color.Empty;
			m_enumFillType	= enumFillType.Default;
			m_enumDataType	= enumDataType.Text;
			m_enumImageAlign= enumAlignment.Default;
			m_enumTextAlign = enumAlignment.Default;
		}
		/// <summary>
		/// Raises PropertyChanged only when at least one handler is subscribed; being virtual, it
		/// lets a subclass intercept every notification.
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			if (PropertyChanged != null)
				PropertyChanged(this, prop);
		}
		#endregion

		#region Public Properties
		private Int32 m_nWidth;
		private Int32 m_nImageIndex;
		private Boolean m_bLockWidth;
		private Boolean m_bVisible;
		private bool m_bSortable;
		private string m_strText;
		private Color m_clrBackColor;
		private Color m_clrBackColorTo;
		private Color m_clrForeColor;
		private enumAlignment m_enumTextAlign;
		private enumAlignment m_enumImageAlign;
		private enumDataType m_enumDataType;
		private enumFillType m_enumFillType;
		private zalvevikColumnFormat m_objColmFormat;

		public enum Property
		{
			BackColor = 0, BackColorTo, DataType, CheckBox, CheckBoxAlign, FillType, ForeColor,
			Format, ImageAlign, ImageIndex, LockWidth, Sortable, Text, TextAlign, Visible, Width
		}
		[Category("Header")]
		[Description("Determines the background color of the column header.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color BackColor
		{
			get {return m_clrBackColor;}
			set	
			{
				// Same pattern in most setters below: store and notify only on an actual change,
				// so assigning the current value is silent.
				if (m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}
			}
		}
		[Category("Header")]
		[Description("Determines the secondary background color of the column header.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color BackColorTo
		{
			get {return m_clrBackColorTo;}
			set	
			{
				if (m_clrBackColorTo != value)
				{
					m_clrBackColorTo = value;
					OnPropertyChanged(Property.BackColorTo);
				}
			}
		}
		[Category("Header")]
		[Description("Determines the fill type for the column header.")]
		[DefaultValue(enumFillType.Default)]
		public virtual enumFillType FillType
		{
			get {return m_enumFillType;}
			set 
			{
				if (m_enumFillType != value)
				{
					m_enumFillType = value;
					OnPropertyChanged(Property.FillType);
				}
			}
		}
		[Category("Header")]
		[Description("Determines the foreground color of the column header.")]
		[DefaultValue(typeof(Color), "Empty")]
		public Color ForeColor
		{
			get {return m_clrForeColor;}
			set 
			{
				if (m_clrForeColor != value)
				{
					m_clrForeColor = value;
					OnPropertyChanged(Property.ForeColor);
				}
			}
		}
		[Category("Column")]
		[Description("Determines the general format for the cells of a column.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public zalvevikColumnFormat Format
		{
			get	{	return m_objColmFormat;	}
			set 
			{
				// A null format is rejected with NullReferenceException; any other assignment,
				// even of the same object, raises a Format change.
				if (value == null)
					throw new NullReferenceException();
				
				m_objColmFormat = value;
				OnPropertyChanged(Property.Format);
			}
		}
		[Category("Header")]
		[Description("Determines the image alignment for the column header.")]
		[DefaultValue(enumAlignment.Default)]
		public enumAlignment ImageAlign
		{
			get {return m_enumImageAlign;}
			set 
			{
				if (m_enumImageAlign != value)
				{
					m_enumImageAlign = value;
					OnPropertyChanged(Property.ImageAlign);
				}
			}
		}
		[Category("Header")]
		[Description("Determines the image index for the column header.")]
		[DefaultValue(-1)]
		public int ImageIndex
		{
			get {return m_nImageIndex;}
			set 
			{
				if (m_nImageIndex != value)
				{
					m_nImageIndex = value;
					OnPropertyChanged(Property.ImageIndex);
				}
			}
		}
		[Category("Column")]
		[Description("Determines the data type of the column.")]
		[DefaultValue(enumDataType.Text)]
		public enumDataType DataType
		{
			get {return m_enumDataType;}
			set 
			{
				if (m_enumDataType != value)
				{
					m_enumDataType = value;
					OnPropertyChanged(Property.DataType);
				}
			}
		}
		[Category("Column")]
		[Description("Determines if the width of the column is locked.")]
		[DefaultValue(false)]
		public bool LockWidth
		{
			get {return m_bLockWidth;}
			set 
			{
				if (m_bLockWidth != value)
				{
					m_bLockWidth = value;
					OnPropertyChanged(Property.LockWidth);
				}
			}
		}
		[Category("Column")]
		[Description("Specifies whether or not the list items will automatically sort when the column header receives a mouse click.")]
		[DefaultValue(false)]
		public bool Sortable
		{
			get {return m_bSortable;}
			set 
			{
				// Unlike the other setters there is no equality check, so every assignment raises
				// a Sortable change even when the value is unchanged.
				m_bSortable = value;
				OnPropertyChanged(Property.Sortable);
			}
		}
		[Category("Header")]
		[Description("Determines the main text for the line item.")]
		public String Text
		{
			get {return m_strText;}
			set 
			{
				if (m_strText != value)
				{
					m_strText = value;
					OnPropertyChanged(Property.Text);
				}
			}
		}
		[Category("Header")]
		[Description("Determines the text alignment for the column header.")]
		[DefaultValue(enumAlignment.Default)]
		public enumAlignment TextAlign
		{
			get {return m_enumTextAlign;}
			set 
			{
				if (m_enumTextAlign != value)
				{
					m_enumTextAlign = value;
					OnPropertyChanged(Property.TextAlign);
				}
			}
		}
		[Category("Column")]
		[Description("Determines width of the column.")]
		[DefaultValue(75)]
		public Int32 Width
		{	 get {return m_nWidth;}
			set 
			{
				if (m_nWidth != value)
				{
					// No range check here; any Int32, including negatives, is stored and raised as
					// a Width change.
					m_nWidth = value;
					OnPropertyChanged(Property.Width);
				}
			}
		}
		[Category("Column")]
		[Description("Determines if the column will be visible.")]
		[DefaultValue(true)]
		public Boolean Visible
		{	get {return m_bVisible;}
			set 
			{
				if (m_bVisible != value)
				{
					m_bVisible = value;
					OnPropertyChanged(Property.Visible);
				}
			}
		}
		[Category("XML")]
		[Browsable(false), Bindable(false), 
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		Localizable(true)]
		[Description("Determines the XML based description of the class.")]
		public string XMLString
		{
			get 
			{
				// Example: an item with Text "Name", Width 120 and everything else default yields
				// <COLUMNITEM>, then <Text>Name</Text> and <Width>120</Width>, then the format's
				// XML, then </COLUMNITEM>, each followed by CRLF.
				string strRet = "" ;

				strRet += "<COLUMNITEM>\r\n";
				if (BackColor != Color.Empty)
                    strRet += "<BackColor>" + zalvevikConvert.ColorToString(BackColor) + "</BackColor>\r\n";
                if (BackColorTo != Color.Empty)
                    strRet += "<BackColorTo>" + zalvevikConvert.ColorToString(BackColorTo) + "</BackColorTo>\r\n";

                if (DataType != enumDataType.Text)
					strRet += "<DataType>" + DataType.ToString() + "</DataType>\r\n";
				if (FillType != enumFillType.Default)
					strRet += "<FillType>" + FillType.ToString() + "</FillType>\r\n";

				if (ForeColor != Color.Empty)
                    strRet += "<ForeColor>" + zalvevikConvert.ColorToString(ForeColor) + "</ForeColor>\r\n";

				if (ImageAlign != enumAlignment.Default)
					strRet += "<ImageAlign>" + ImageAlign.ToString() + "</ImageAlign>\r\n";
				if (ImageIndex != -1)
					strRet += "<ImageIndex>" + ImageIndex.ToString() + "</ImageIndex>\r\n";

				if (LockWidth)
					strRet += "<LockWidth>" + LockWidth.ToString() + "</LockWidth>\r\n";
				if (Sortable)
					strRet += "<Sortable>" + Sortable.ToString() + "</Sortable>\r\n";

				if (Text.Length > 0)
					strRet += "<Text>" + SecurityElement.Escape(Text) + "</Text>\r\n";

				if (TextAlign != enumAlignment.Default)
					strRet += "<TextAlign>" + TextAlign.ToString() + "</TextAlign>\r\n";
					
				if (Visible == false)
					strRet += "<Visible>" + Visible.ToString() + "</Visible>\r\n";
				// Width is omitted at 75, the SetDefaults value, so reading the XML back restores
				// 75 through the reset.
				if (Width != 75)
					strRet += "<Width>" + Width.ToString() + "</Width>\r\n";

				// The format's own XML is always appended, even when every other setting is
				// default.
				strRet += Format.XMLString;
				
				strRet += "</COLUMNITEM>\r\n";

				return strRet;
			}
			// Assignments are accepted and ignored; the XML is only ever produced by the getter.
			set 
			{
			}
		}
		#endregion
	}
}
