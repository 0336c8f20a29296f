/*
 * Keeps one node of a tree shown by a list control: display settings, a parent link, a child
 * collection and a Text that is split into columns by the control's break character. Property
 * setters raise PropertyChanged, and most do so only when the value really changes. Structural
 * changes go up through NotifyChange, so listeners higher in the tree hear about changes made
 * deeper down. The navigation helpers walk sibling collections and parent links in display order,
 * where an item counts as visible when every ancestor is expanded. The node and its subtree are
 * written to nested NODEITEM XML holding only non-default values, and read back by the XmlNodeList
 * constructor or SetXMLValues, both of which start from SetDefaults.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Xml;
using System.Security;

using Zalvevik.Design;
using Zalvevik.Conversion;

namespace Zalvevik.WinControl
{
	/// <summary>
	/// The type converter and the hidden toolbox and design-time flags let the item be edited as a
	/// property value in the designer rather than dropped on a form as a component.
	/// </summary>
	[DefaultProperty("Text"), DesignTimeVisible(false), Description("Item Object"), DefaultEvent("PropertyChanged"), ToolboxItem(false), TypeConverter(typeof(zalvevikItemConverter))]
	public class zalvevikNodeItem
	{
		/// <summary>
		/// Raised by OnPropertyChanged from the property setters and from Expand, Collapse and the
		/// XML reader, with the Property value naming what changed.
		/// </summary>
		public event PropChangeHandler PropertyChanged;
		/// <summary>
		/// Raised by NotifyChange for structural changes anywhere in this item's subtree; the
		/// handler receives the item where the change happened, which need not be this one.
		/// </summary>
		public event ItemChangeHandler ItemChanged;

		/// <summary>
		/// Passed to ItemChanged handlers through NotifyChange.
		/// </summary>
		public enum ChangeType {Clear, Insert, Remove, Update}
		public delegate void ItemChangeHandler(zalvevikNodeItem item, ChangeType change);
		/// <summary>
		/// Both Expand and Collapse report Property.Expand, so listeners read IsExpanded to learn
		/// the new state.
		/// </summary>
		public enum Property {BackColor, BackColorTo, Body, BodyVisible, Checked, Collapse, 
							  Control, Cargo, Data, Expand, ExpandAll, FillType, Font, 
							  ForeColor, Format, Header, HeightOffset, ImageIndex, ImageAlign, 
							  ImageOffset, LockHeight, PageBreak, ReadOnly, Selected, 
							  SelectedImageIndex, Subject, Text, HorzGridColor, HorzGridWidth, Tag}
		public delegate void PropChangeHandler(zalvevikNodeItem item, Property prop);

		/// <summary>
		/// The default values given in SetDefaults match the DefaultValue attributes on the
		/// properties and the checks in XMLString, so the designer and the XML writer both leave
		/// out unchanged values.
		/// </summary>
		private int			 m_nHeightOffset;
		private int			 m_nImageIndex;
		private int			 m_nSelectedIndex;
		private int			 m_nData;
		private int			 m_nHorzGridWidth;
		private bool		 m_bChecked;
		private bool		 m_bHeader;
		private bool		 m_bReadOnly;
		private bool		 m_bSelected;
		private bool		 m_bIsExpanded;
		private bool		 m_bBodyVisible;
		private bool		 m_bLockHeight;
		private bool		 m_bPageBreak;
		private string		 m_strText;
		private string		 m_strCargo;
		private string		 m_strSubject;
		private string		 m_strBody;
		private Color		 m_clrBackColor;
		private Color		 m_clrBackColorTo;
		private Color		 m_clrForeColor;
		private Color        m_clrHorzGridColor;
		private enumFillType m_enumFillType;
		private ContentAlignment m_enumImageAlign;
		private Font		     m_fntFont;
		private Point		 m_ptImageOffset;
		private object		 m_objTag;
		/// <summary>
		/// Navigation and visibility depend on this link, yet the Parent setter assigns it without
		/// moving the item between collections.
		/// </summary>
		private zalvevikNodeItem  m_objParent;
		private NodeItemCollection m_arrItems;
		/// <summary>
		/// Cache of the owning control; for nested items it is filled lazily from the root by the
		/// Control getter.
		/// </summary>
		private ZalvevikListControl		m_objControl;
		private CellFormatCollection m_arrCellFormats;

		/// <summary>
		/// Every constructor calls SetDefaults first, because the child and cell format collections
		/// are only created there.
		/// </summary>
		public zalvevikNodeItem()
		{
			SetDefaults();
		}

		/// <summary>
		/// The children are added through Nodes, which was owned by this item in SetDefaults.
		/// </summary>
		public zalvevikNodeItem(zalvevikNodeItem[] objChildren)
		{
			SetDefaults();
			Nodes.AddRange(objChildren);
		}
	
		/// <summary>
		/// Fields are set directly, so no PropertyChanged is raised during construction.
		/// </summary>
		public zalvevikNodeItem(System.String strText)
		{
			SetDefaults();
			m_strText = strText;
		}

		public zalvevikNodeItem(System.String strText, int nImageIndex, int nSelectedImageIndex) 
		{
			SetDefaults();
			m_strText = strText;
			m_nImageIndex = nImageIndex;
			m_nSelectedIndex = nSelectedImageIndex;
		}

		/// <summary>
		/// Copies only colour, check state, font, image indexes and text from the TreeNode; its
		/// children and tag are not brought over.
		/// </summary>
		public zalvevikNodeItem(TreeNode objNode) 
		{
			SetDefaults();
			m_clrBackColor  = objNode.BackColor;
			m_bChecked		= objNode.Checked;
			m_fntFont		= objNode.NodeFont;
			m_clrForeColor	= objNode.ForeColor;
			m_nImageIndex	= objNode.ImageIndex;
			m_nSelectedIndex= objNode.SelectedImageIndex;
			m_strText		= objNode.Text;
		}

		/// <summary>
		/// Builds the item and, through ReadXMLNodeData, its whole subtree from the child elements
		/// of one NODEITEM element.
		/// </summary>
		public zalvevikNodeItem(XmlNodeList xmlNodes)
		{
			int nCount;
			int i;
			string strNodeName;
			string strNodeValue;
			XmlNode xmlNode = null;
					
			SetDefaults();
			
			nCount = xmlNodes.Count;
			for (i = 0; i < nCount; i++)
			{
				xmlNode = xmlNodes[i];
				// Names are upper-cased so that the mixed-case tags from XMLString match the
				// upper-case keys in ReadXMLNodeData.
				strNodeName  = xmlNode.Name.ToUpper();
				strNodeValue = xmlNode.InnerText;
				
				ReadXMLNodeData(strNodeName,strNodeValue, xmlNode);
			}
		}

		/// <summary>
		/// Reloads an existing item the same way the XmlNodeList constructor builds one;
		/// SetDefaults first replaces the child and cell format collections and clears the parent
		/// and control links.
		/// </summary>
		[Bindable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true), Browsable(false)]
		public void SetXMLValues(XmlNodeList xmlNodes)
		{
			int nCount;
			int i;
			string strNodeName;
			string strNodeValue;
			XmlNode xmlNode = null;
					
			SetDefaults();
			
			nCount = xmlNodes.Count;
			for (i = 0; i < nCount; i++)
			{
				xmlNode = xmlNodes[i];
				strNodeName  = xmlNode.Name.ToUpper();
				strNodeValue = xmlNode.InnerText;
				
				ReadXMLNodeData(strNodeName,strNodeValue, xmlNode);
			}
		}

		/// <summary>
		/// Each known tag goes through its property setter, so PropertyChanged fires for every
		/// value read. Unknown tags are ignored. A Convert.ToBoolean value other than true or
		/// false, or a Convert.ToInt16 value outside the short range, throws, and Enum.Parse
		/// matches ImageAlign names case-sensitively.
		/// </summary>
		private void ReadXMLNodeData(string strName, string strValue, XmlNode xmlNode)
		{		
			if (strName == "BACKCOLOR") {BackColor      = zalvevikConvert.StringToColor(strValue);}
			if (strName == "BACKCOLORTO") {BackColorTo  = zalvevikConvert.StringToColor(strValue);}
			if (strName == "BODY") {Body                = strValue;}
			if (strName == "BODYVISIBLE") {BodyVisible  = Convert.ToBoolean(strValue);}
			if (strName == "CARGO") {Cargo              = strValue;}
			if (strName == "CHECKED") {Checked          = Convert.ToBoolean(strValue);}
			if (strName == "DATA") {Data                = Convert.ToInt32(strValue);}
			if (strName == "FILLTYPE") {FillType        = zalvevikConvert.StringToFillType(strValue);}
			if (strName == "FONT") {Font                = zalvevikConvert.StringToFont(strValue);}
			if (strName == "FORECOLOR") {ForeColor      = zalvevikConvert.StringToColor(strValue);}
			if (strName == "HEADER") {Header            = Convert.ToBoolean(strValue);}
			if (strName == "HEIGHTOFFSET") {HeightOffset= Convert.ToInt16(strValue);}
			if (strName == "HORZGRIDCOLOR") {HorzGridColor= zalvevikConvert.StringToColor(strValue);}
			if (strName == "HORZGRIDWIDTH") {HorzGridWidth = Convert.ToInt16(strValue);}
			if (strName == "IMAGEALIGN") {ImageAlign    = (ContentAlignment) Enum.Parse(typeof(ContentAlignment),strValue);}
			if (strName == "IMAGEINDEX") {ImageIndex    = Convert.ToInt16(strValue);}
			if (strName == "IMAGEOFFSET") {ImageOffset  = zalvevikConvert.StringToPoint(strValue);}
			if (strName == "LOCKHEIGHT") {LockHeight    = Convert.ToBoolean(strValue);}
			if (strName == "PAGEBREAK") {PageBreak      = Convert.ToBoolean(strValue);}
			if (strName == "READONLY") {ReadOnly        = Convert.ToBoolean(strValue);}
			if (strName == "SELECTEDIMAGEINDEX") {SelectedImageIndex= Convert.ToInt16(strValue);}
			if (strName == "SUBJECT") {Subject          = strValue;}
			if (strName == "TEXT") {Text                = strValue;}

			// Nested elements recurse: a NODEITEM child becomes a new item built from its own
			// children, so a tree of any depth is rebuilt in document order.
			if (strName == "CELLFORMAT") {CellFormat.Add(new zalvevikCellFormat(xmlNode.ChildNodes));}
			if (strName == "NODEITEM") {Items.Add(new zalvevikNodeItem(xmlNode.ChildNodes));}
		}

		/// <summary>
		/// Column access; for example, with Text "a;b;c" and the break character ';', this[1] reads
		/// "b" and setting this[1] = "X" gives "a;X;c".
		/// </summary>
		public string this[int nIndex]
		{
			get {return GetCellText(nIndex);}
			set {SetCellText(nIndex, value);}
		}

		/// <summary>
		/// Tag is not set here, so it keeps whatever value it already had.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true), Bindable(false)]
		public virtual void SetDefaults()
		{
			m_nData			   = 0;
			m_nHeightOffset    = 0;
			m_nImageIndex      = -1;
			m_nSelectedIndex   = -1;
			m_nHorzGridWidth   = -1;
			m_bChecked         = false;
			m_bBodyVisible     = false;
			m_bHeader          = false;
			m_bReadOnly        = false;
			m_bSelected        = false;
			m_bIsExpanded      = false;
			m_bLockHeight      = false;
			m_bPageBreak	   = false;
			m_strText          = "";
			m_strCargo		   = "";
			m_strSubject	   = "";
			m_strBody		   = "";
			m_clrBackColor     = Color.Empty;
			m_clrForeColor     = Color.Empty;
			m_clrBackColorTo   = Color.Empty;
			m_clrHorzGridColor = Color.Empty;
			m_enumFillType     = enumFillType.Default;
			m_enumImageAlign   = ContentAlignment.MiddleLeft;
			m_ptImageOffset    = Point.Empty;
			m_fntFont		   = null;
			m_objParent        = null;
			m_objControl       = null;

			// The owner link lets the collection tie the items added to it to this item.
			m_arrItems = new NodeItemCollection();
			m_arrItems.SetOwner(this);
			m_arrCellFormats = new CellFormatCollection();
		}

		/// <summary>
		/// Virtual so that derived items can react to, or stop, change notification.
		/// </summary>
		public virtual void OnPropertyChanged(Property prop)
		{
			if (PropertyChanged != null) 
				PropertyChanged(this, prop);
		}
	
		/// <summary>
		/// The call goes up to the root before this item's own handler runs, so handlers fire root
		/// first and end here, and each one gets the item where the change started.
		/// </summary>
		internal void NotifyChange(zalvevikNodeItem item, ChangeType change)
		{
			//first notify my parents
			if (m_objParent != null)
				m_objParent.NotifyChange(item, change);	

			//then notity my client
			if (ItemChanged != null) 
				ItemChanged(item, change);
		}

		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(false)]		
		public zalvevikNodeItem LastNode
		{
			get
			{
				if (Nodes.Count > 0)
					return Nodes[Nodes.Count - 1];
				else
					return null;
			}
		}

		[Bindable(false), Browsable(false), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never)]
		public zalvevikNodeItem FirstNode
		{
			get
			{
				if (Nodes.Count > 0)
					return Nodes[0];
				else
					return null;
			}
		}

		/// <summary>
		/// Siblings come from FindNodeCollection; the last sibling, or an item with no parent and
		/// no control, gives null.
		/// </summary>
		[Bindable(false), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public zalvevikNodeItem NextNode
		{
			get
			{
				int nIndex = -1;
				zalvevikNodeItem objNode = null;
				NodeItemCollection objCollection = null;

				objCollection = FindNodeCollection();
				if (objCollection != null)
				{
					nIndex = objCollection.IndexOf(this);
					if (nIndex  < objCollection.Count - 1)
						objNode = objCollection[nIndex + 1];
				}
				return objNode;
			}
		}

		/// <summary>
		/// The first sibling, or an item that belongs to no collection, gives null.
		/// </summary>
		[Localizable(true), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), Bindable(false)]
		public zalvevikNodeItem PrevNode
		{
			get
			{
				int nIndex = -1;
				zalvevikNodeItem objNode = null;
				NodeItemCollection objCollection = null;

				objCollection = FindNodeCollection();
				if (objCollection != null)
				{
					nIndex = objCollection.IndexOf(this);
					if (nIndex  > 0)
						objNode = objCollection[nIndex - 1];
				}
				return objNode;
			}
		}

		/// <summary>
		/// Display order after the tested item: its first child when it is expanded, else its next
		/// sibling, else the next sibling of its nearest ancestor that has one. The tested item is
		/// this item, or for a hidden item its previous visible node. Null means the end of the
		/// tree.
		/// </summary>
		public zalvevikNodeItem NextVisibleNode()
		{
			zalvevikNodeItem objTest = null;
			zalvevikNodeItem objReturn = null;

			if (IsVisible())
				objTest = this;
			else
				objTest = PrevVisibleNode();
				
			if (objTest != null)
			{		
				if (objTest.IsExpanded)
					objReturn = objTest.FirstNode;
		
				if (objReturn == null)
					objReturn = objTest.NextNode;

				if (objReturn == null)
					objReturn = NextVisibleBranch(objTest);
			}

			return objReturn;
		}

		/// <summary>
		/// Climbs ancestors. For C under B under root A, it returns B's next sibling if there is
		/// one, otherwise A's next sibling, otherwise null.
		/// </summary>
		internal zalvevikNodeItem NextVisibleBranch(zalvevikNodeItem objItem)
		{
			if (objItem == null) return null;

			if (objItem.Parent == null) return objItem.NextNode;
			if (objItem.Parent.NextNode != null) 
				return objItem.Parent.NextNode;
			
			return NextVisibleBranch(objItem.Parent);
		}

		/// <summary>
		/// Three cases: a top-level item takes the deepest visible descendant of its previous
		/// sibling; a visible nested item does the same, or falls back to its parent when it is the
		/// first child; a hidden item returns its nearest visible ancestor.
		/// </summary>
		public zalvevikNodeItem PrevVisibleNode()
		{
			bool bDone;
			zalvevikNodeItem objReturn = null;

			if (Parent == null) //I am root
			{
				objReturn = PrevNode;
				if (objReturn != null) 
					objReturn = LastVisibleNode(objReturn);
			}
			else if (IsVisible()) 
			{
				objReturn = PrevNode;
				if (objReturn != null)
					objReturn = LastVisibleNode(objReturn);
				else
					objReturn = Parent;
			}
			else 
			{
				// Climbing stops at the first ancestor whose own ancestors are all expanded; a
				// top-level ancestor always stops it.
				bDone = false;
				objReturn = Parent;
				while (! bDone && objReturn != null) 
				{
					if (NodeIsVisible(objReturn))
						bDone = true;
					else {
						objReturn = objReturn.Parent;
					}
				}
			}
			return objReturn;
		}

		/// <summary>
		/// Goes down through last children while each item is expanded and has children. For an
		/// expanded A whose last child B is collapsed, the result is B.
		/// </summary>
		private zalvevikNodeItem LastVisibleNode(zalvevikNodeItem objItem)
		{ 
			if (objItem.Nodes.Count > 0 && objItem.IsExpanded) 
			{
				while (objItem.Nodes.Count > 0 && objItem.IsExpanded ) 
				{
					objItem = objItem.Nodes[objItem.Nodes.Count - 1];
				}
			}
			return objItem;
		}

		public bool IsVisible()
		{
			return NodeIsVisible(this);	
		}
		
		/// <summary>
		/// Recursive check that every ancestor is expanded; only the ancestors are checked, not the
		/// item itself. With A expanded, its child B collapsed and C under B, C is hidden and B is
		/// visible.
		/// </summary>
		private bool NodeIsVisible(zalvevikNodeItem objItem)
		{
			zalvevikNodeItem objTest;
			bool bIsVisible = false;

			objTest = objItem.Parent;
			if (objTest == null)
				bIsVisible = true;
			else
			{
				if (objTest.IsExpanded)
					bIsVisible = NodeIsVisible(objItem.Parent);
			}
			return bIsVisible;
		}

		/// <summary>
		/// Top-level items have no parent, so their siblings live in the control's Nodes; an item
		/// with neither a parent nor a control has no siblings.
		/// </summary>
		private NodeItemCollection FindNodeCollection()
		{
			NodeItemCollection objReturn = null;

			if (Parent != null)
				objReturn = Parent.Nodes;
			else if (Control != null)
				objReturn = Control.Nodes; 

			return objReturn;
		}

		public void Expand()
		{
			// Returning early means no event is raised when the state does not change.
			if (IsExpanded)
				return;

			m_bIsExpanded = true;
			OnPropertyChanged(Property.Expand);
		}

		public void Collapse()
		{
			if (! IsExpanded)
				return;

			m_bIsExpanded = false;
			OnPropertyChanged(Property.Expand);
		}

		/// <summary>
		/// Pre-order: this item first, then each subtree, with one Property.Expand event for each
		/// item that actually changed.
		/// </summary>
		public void ExpandAll()
		{
			Expand();
			foreach (zalvevikNodeItem objItem in Nodes)
				objItem.ExpandAll();
		}

		public void Toggle()
		{
			if (IsExpanded)
				Collapse();
			else
				Expand();
		}

		/// <summary>
		/// The item itself is never counted. With two children, one of which has three children,
		/// the result is 2 without sub-items and 5 with them.
		/// </summary>
		public int GetNodeCount(bool bIncludeSubItems)
		{
			int nReturn;

			if (! bIncludeSubItems)
				nReturn = Nodes.Count;
			else 
			{
				nReturn = 0;
				GetNodeCountRecursive(this, ref nReturn);
			}
			return nReturn;
		}
			
		private void GetNodeCountRecursive(zalvevikNodeItem objItem, ref int nCount)
		{
			nCount += objItem.Nodes.Count;
			foreach (zalvevikNodeItem objSubItem in objItem.Nodes)
			{
				GetNodeCountRecursive(objSubItem, ref nCount);
			}
		}

		/// <summary>
		/// Opens this whole subtree and then every ancestor, so both the item and all its
		/// descendants end up visible.
		/// </summary>
		public void EnsureVisible()
		{
			ExpandAll();
			ExpandParent();
		}

		/// <summary>
		/// Expands each ancestor up to the root; when it reaches the root, the root expands itself
		/// again, which Expand turns into a no-op.
		/// </summary>
		private void ExpandParent()
		{
			if (m_objParent == null)
				Expand();
			else
			{
				m_objParent.Expand();
				m_objParent.ExpandParent();
			}
		}

		/// <summary>
		/// The break character comes from the control, or is ';' when the item has no control. A
		/// column past the last break returns an empty string; for "a;b" column 5 gives "".
		/// </summary>
		public string GetCellText(int nColumn)
		{
			string strReturn = String.Empty;
			char[] arrBreak = new char[1];
			string[] arrSurrogates = null;
		
			arrBreak[0] = Control != null ? Control.BreakChar : ';';

			arrSurrogates = this.Text.Split(arrBreak);

			if (arrSurrogates != null && nColumn < arrSurrogates.Length)
				strReturn = arrSurrogates[nColumn];

			return strReturn;
		}

		/// <summary>
		/// Walks the break positions to find the column and splices the new text in, keeping the
		/// other columns. For "a;b;c" and column 1, the left part is "a;", the right part is ";c"
		/// and the result is "a;X;c". Each call sets Text once, so it raises one Text change.
		/// </summary>
		public void SetCellText(int nColumn, string strCell)
		{
			int nSubstringStart = -1;
			int nPos = 0;
			int nCurCol = 0;
			char chBreak = Control != null ? Control.BreakChar : ';';
			bool bInserted = false;

			//first, cycle through the string looking for the cell

			while (nPos >= 0)
			{
				// nSubstringStart holds the position of the break before the current column, or -1
				// for column 0, so the search starts just past it.
				nPos = this.Text.IndexOf(chBreak, nSubstringStart + 1);
				if (nCurCol == nColumn)	
				{	
					//ok, we found the cell.  String of text we already parsed
					string strLHS = this.Text.Substring(0, nSubstringStart + 1);
					//String of text that has not been parsed yet.
					string strRHS = ((nPos < 0) ? string.Empty : this.Text.Substring(nPos));
					
					//reassign the text of this node item to include the appropriate data
					this.Text = strLHS + strCell + strRHS;
					bInserted = true;
					break; //what we are looking for is constructed and inserted into the string
				}          //exit the search loop
				
				//if we haven't found the correct cell yet, increment to the next cell
				nCurCol++;
				// After the last column, nPos is -1; this resets nSubstringStart and ends the
				// loop, leaving nCurCol equal to the number of columns.
				nSubstringStart = nPos;
			}			

			//if we didn't find the correct cell, create it
			//note that we are using nCurCol here, because it will hold the role count
			//after the search.
			if ((nCurCol <= nColumn) && (!bInserted)) 
			{
				// For columns past the end, one break for each missing column plus one more is
				// added. For "a;b" and column 3, nCurCol is 2, so two breaks give "a;b;;Z", with
				// column 2 left empty.
				string pad = string.Empty;

				//build the text between the the last known good cell and this cell
				for (int i = nColumn - nCurCol; i >= 0; i--) 
				{
					pad = pad + chBreak;
				}
				//add these elements to the cell data
				pad = pad + strCell;

				//add this to the current text.
				this.Text = this.Text + pad;
			}
		}

		/// <summary>
		/// Returns the first format whose Column matches, or null; items with no format for a
		/// column get null.
		/// </summary>
		public zalvevikCellFormat GetCellFormat(int nColumn)
		{
			foreach(zalvevikCellFormat objFormat in CellFormat)
			{
				if (objFormat.Column == nColumn)
					return objFormat;
			}

			return null;
		}
		
		[Category("NodeItem"), Description("Determines the background color of the node item.")
		, DefaultValue(typeof(Color), "")]
		public Color BackColor
		{
			get {return m_clrBackColor;}
			set 
			{
				if (m_clrBackColor != value)
				{
					m_clrBackColor = value;
					OnPropertyChanged(Property.BackColor);
				}
			}
		}

		[DefaultValue(typeof(Color), ""), Category("NodeItem"), Description("Determines the secondary background color of the node item.")]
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

		[DefaultValue(""), Description("Determines the main text for the node item."), Category("NodeItem")]
		public string Body
		{
			get {return m_strBody;}
			set
			{
				if (m_strBody != value)
				{
					m_strBody = value;
					OnPropertyChanged(Property.Body);
				}
			}
		}

		[DefaultValue(false), Description("Determines if the subject text for a node item will be visible."), Category("NodeItem")]
		public bool BodyVisible
		{
			get {return m_bBodyVisible;}
			set
			{
				if (m_bBodyVisible != value)
				{
					m_bBodyVisible = value;
					OnPropertyChanged(Property.BodyVisible);
				}
			}
		}

		[DefaultValue(""), Category("NodeItem"), Description("Determines the cargo text for the node item.")]
		public string Cargo
		{
			get {return m_strCargo;}
			set 
			{
				if (m_strCargo != value)
				{
					m_strCargo = value;
					OnPropertyChanged(Property.Cargo);
				}
			}
		}

		[DefaultValue(false), Category("NodeItem"), Description("Determines whether the node item is in a checked state.")]
		public bool Checked
		{
			get { return m_bChecked; }
			set 
			{
				if (m_bChecked != value) 
				{
					m_bChecked = value;
					OnPropertyChanged(Property.Checked);
				}
			}
		}

		/// <summary>
		/// The getter fills the cache from the root on first use. The setter also hands the control
		/// to the child collection.
		/// </summary>
		[Category("NodeItem"), Description("Determines the parent control of the current node item."), DefaultValue(null), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ZalvevikListControl Control
		{
			get 
			{
				if (m_objControl == null)
					m_objControl = FindControl();

				return m_objControl; 	
			}
			set 
			{
				m_objControl = value;
				m_arrItems.Control = value;
			}
		}

		/// <summary>
		/// Reads the root's field directly rather than its property, so the lookup does not call
		/// itself again.
		/// </summary>
		internal ZalvevikListControl FindControl()
		{
			zalvevikNodeItem objNode = this;

			while (objNode.m_objParent != null)
				objNode = objNode.m_objParent;

			return objNode.m_objControl;
		}

		/// <summary>
		/// Sets only the cache, without passing the control on to the child collection as the
		/// property setter does.
		/// </summary>
		internal void SetControl(ZalvevikListControl objControl)
		{
			m_objControl = objControl;
		}

		[DefaultValue(0), Category("NodeItem"), Description("Determines the a data number for the node item.")]
		public int Data
		{
			get {return m_nData;}
			set 
			{
				if (m_nData != value)
				{
					m_nData = value;
					OnPropertyChanged(Property.Data);
				}
			}
		}

		[Category("NodeItem"), Description("Determines the fill type for the node item."), DefaultValue(enumFillType.Default)]
		public enumFillType FillType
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

		[Category("NodeItem"), Description("Determines the default font for the text in the node item.")]
		public Font Font
		{
			get 
			{
				return m_fntFont;
			}
			set
			{
				if (m_fntFont != value) 
				{
					m_fntFont = value;
					OnPropertyChanged(Property.Font);
				}
			}
		}
	
		/// <summary>
		/// Windows Forms designer convention: since Font has no DefaultValue, this method and
		/// ResetFont tell the designer when to save the font and how to clear it.
		/// </summary>
		protected bool ShouldSerializeFont()
		{
			return ! (Font == null);
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public virtual void ResetFont()
		{
			Font = null;
		}	

		[DefaultValue(typeof(Color), ""), Category("NodeItem"), Description("Determines the foreground color of the node item.")]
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

		[Category("NodeItem"), Description("Determines if an node item acts like a header."), DefaultValue(false)]
		public bool Header
		{
			get {return m_bHeader;}
			set
			{
				if (m_bHeader != value)
				{
					m_bHeader = value;
					OnPropertyChanged(Property.Header);
				}
			}
		}

		[Category("NodeItem"), Description("Determines the height offset of the node item."), DefaultValue(0)]
		public int HeightOffset
		{
			get {return m_nHeightOffset;}
			set
			{
				if (m_nHeightOffset != value)
				{
					m_nHeightOffset = value;
					OnPropertyChanged(Property.HeightOffset);
				}
			}
		}

		[Category("NodeItem"), Description("Determines the color of the horizontal grid lines."), DefaultValue(typeof(Color), "")]
		public Color HorzGridColor
		{
			get {return m_clrHorzGridColor;}
			set 
			{
				// Unlike most setters, this raises PropertyChanged even when the value is
				// unchanged.
				m_clrHorzGridColor = value;
				OnPropertyChanged(Property.HorzGridColor);
			}
		}
				
		[Category("NodeItem"), Description("Determines the width of the horizontal grid lines."), DefaultValue(-1)]
		public int HorzGridWidth
		{
			get {return m_nHorzGridWidth;}
			set 
			{
				m_nHorzGridWidth = value;
				OnPropertyChanged(Property.HorzGridWidth);
			}
		}

		[Category("NodeItem"), Description("Determines the image alignment for the item."), DefaultValue(ContentAlignment.MiddleLeft)]
		public ContentAlignment ImageAlign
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

		[Category("NodeItem"), Description("Determines the image list index value of the image displayed when the node item is in the unselected state."), DefaultValue(-1)]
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

		[Category("NodeItem"), Description("Determines the image aligment offset for the item.") , DefaultValue(typeof(Point),"0,0")]
		public Point ImageOffset
		{
			get {return m_ptImageOffset;}
			set
			{
				if (m_ptImageOffset != value)
				{
					m_ptImageOffset = value;
					OnPropertyChanged(Property.ImageOffset);
				}
			}
		}

		/// <summary>
		/// Read-only; only Expand and Collapse change it, and both raise Property.Expand.
		/// </summary>
		[Category("NodeItem"), Description("Determines whether the node item is in the expanded state."), Browsable(false)]
		public bool IsExpanded
		{
			get {return m_bIsExpanded;}		
		}

		[Category("NodeItem"), Description("Determines if the user can change the height offset property using the mouse."), DefaultValue(false)]
		public bool LockHeight
		{
			get {return m_bLockHeight;}
			set
			{
				if (m_bLockHeight != value)
				{
					m_bLockHeight = value;
					OnPropertyChanged(Property.LockHeight);
				}
			}
		}

		[Category("NodeItem"), Description("Determines if the line item will be printed starting on a new page."), DefaultValue(false)]
		public bool PageBreak
		{
			get {return m_bPageBreak;}
			set
			{
				if (m_bPageBreak != value)
				{
					m_bPageBreak = value;
					OnPropertyChanged(Property.PageBreak);
				}
			}
		}

		[Category("NodeItem"), Description("Determines the parent node item of the current node item."), DefaultValue(null), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public zalvevikNodeItem Parent
		{
			get {return m_objParent;}
			set {m_objParent = value;}
		}

		[Category("NodeItem"), Description("Determines if a node item is read only."), DefaultValue(false)]
		public bool ReadOnly
		{
			get {return m_bReadOnly;}
			set
			{
				if (m_bReadOnly != value)
				{
					m_bReadOnly = value;
					OnPropertyChanged(Property.ReadOnly);
				}
			}
		}

		[Category("NodeItem"), Description("Determines if an node item is selected."), DefaultValue(false)]
		public bool Selected
		{
			get {return m_bSelected;}
			set 
			{
				if (m_bSelected != value)
				{
					m_bSelected = value;
					// The control hears about the selection change before PropertyChanged
					// listeners do.
					ZalvevikListControl objControl = Control;
					if (objControl != null)
						Control.OnSelectedChanged(this);
					OnPropertyChanged(Property.Selected);
				}
			}
		}

		[Category("NodeItem"), Description("Determines the image list index value of the image displayed when the node item is in a selected state."), DefaultValue(-1)]
		public int SelectedImageIndex
		{
			get {return m_nSelectedIndex;}
			set
			{
				if (m_nSelectedIndex != value)
				{
					m_nSelectedIndex = value;
					OnPropertyChanged(Property.SelectedImageIndex);
				}
			}
		}
	
		[Category("NodeItem"), Description("Determines the subject for the node item."), DefaultValue("")]
		public string Subject
		{
			get {return m_strSubject;}
			set 
			{
				if (m_strSubject != value)
				{
					m_strSubject = value;
					OnPropertyChanged(Property.Subject);
				}
			}
		}
	
		[Bindable(true), Description("Determines the object that contains data about node item.")
		, DefaultValue(null), Localizable(false), Category("NodeItem"), TypeConverter(typeof (StringConverter))]
		public object Tag
		{
			get {return m_objTag;}
			set 
			{
				// Raises PropertyChanged on every assignment. Tag is not written by XMLString.
				m_objTag = value;
				OnPropertyChanged(Property.Tag);
			}
		}

		[Category("NodeItem"), Description("Determines the main text for the node item."), DefaultValue("")]
		public string Text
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

		[Category("NodeItem"), Description("Determines format for the node item."), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DefaultValue(null)]
		public CellFormatCollection CellFormat
		{
			get {return m_arrCellFormats;}
		}

		/// <summary>
		/// Items and Nodes return the same collection; Items is the one shown to the designer with
		/// the collection editor, and Nodes is hidden.
		/// </summary>
		[Category("NodeItem"), Description("The collection of child node items assigned the the current node item."), DefaultValue(null), Editor(typeof(zalvevikCollectionEditor), typeof(UITypeEditor))]
		public NodeItemCollection Items
		{
			get {return m_arrItems;}
		}

		[Description("The collection of child node items assigned the the current node item."), DefaultValue(null), Category("NodeItem"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), Bindable(false), Localizable(true)]
		public NodeItemCollection Nodes
		{
			get {return m_arrItems;}
		}

		/// <summary>
		/// Writes only values that differ from SetDefaults, followed by the cell formats and then
		/// the children, each as nested XML, so the result can be read back by SetXMLValues.
		/// Assigning to this property does nothing.
		/// </summary>
		[Description("Determines the XML based description of the class."), Category("XML"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(true), Bindable(false), Browsable(false)]
		public virtual string XMLString
		{
			get 
			{
				int nIndex;

				string strReturn = "";
				
				strReturn = strReturn + "<NODEITEM>\r\n";
				if (BackColor != Color.Empty) {strReturn = strReturn + "<BackColor>" + zalvevikConvert.ColorToString(BackColor) + "</BackColor>\r\n";}
				if (BackColorTo != Color.Empty) {strReturn = strReturn + "<BackColorTo>" + zalvevikConvert.ColorToString(BackColorTo) + "</BackColorTo>\r\n";}	
				if (Body != null && Body.Length > 0) {strReturn = strReturn + "<Body>" + SecurityElement.Escape(Body) + "</Body>\r\n";}
				if (BodyVisible) {strReturn = strReturn + "<BodyVisible>" + BodyVisible.ToString() + "</BodyVisible>\r\n";}
				if (Cargo.Length > 0) {strReturn = strReturn + "<Cargo>" + SecurityElement.Escape(Cargo) + "</Cargo>\r\n";}
				if (Checked) {strReturn = strReturn + "<Checked>" + Checked.ToString() + "</Checked>\r\n";}
				if (Data !=0) {strReturn = strReturn + "<Data>" + Data.ToString() + "</Data>\r\n";}
				if (FillType != enumFillType.Default) {strReturn = strReturn + "<FillType>" + FillType.ToString() +  "</FillType>\r\n";}
				if (Font != null) {strReturn = strReturn + "<Font>" + zalvevikConvert.FontToString(Font) +  "</Font>\r\n";}
				if (ForeColor != Color.Empty) {strReturn = strReturn + "<ForeColor>" + zalvevikConvert.ColorToString(ForeColor) + "</ForeColor>\r\n";}
				if (Header) {strReturn = strReturn + "<Header>" + Header.ToString() + "</Header>\r\n";}
				if (HeightOffset !=0) {strReturn = strReturn + "<HeightOffset>" + HeightOffset.ToString() + "</HeightOffset>\r\n";}
				if (HorzGridColor != Color.Empty) {strReturn = strReturn + "<HorzGridColor>" + zalvevikConvert.ColorToString(HorzGridColor) + "</HorzGridColor>\r\n";}
				if (HorzGridWidth != -1) {strReturn = strReturn + "<HorzGridWidth>" + HorzGridWidth.ToString() + "</HorzGridWidth>\r\n";}
				if (ImageAlign != ContentAlignment.MiddleLeft) {strReturn = strReturn + "<ImageAlign>" + ImageAlign.ToString() + "</ImageAlign>\r\n";}
				if (ImageIndex != -1) {strReturn = strReturn + "<ImageIndex>" + ImageIndex.ToString() + "</ImageIndex>\r\n";}
				if (ImageOffset != Point.Empty) {strReturn = strReturn + "<ImageOffset>" + ImageOffset.X.ToString() + "," + ImageOffset.Y.ToString() + "</ImageOffset>\r\n";}
				if (LockHeight) {strReturn = strReturn + "<LockHeight>" + LockHeight.ToString() + "</LockHeight>\r\n";}
				if (PageBreak) {strReturn = strReturn + "<PageBreak>" + PageBreak.ToString() + "</PageBreak>\r\n";}
				if (ReadOnly) {strReturn = strReturn + "<ReadOnly>" + ReadOnly.ToString() + "</ReadOnly>\r\n";}
				if (SelectedImageIndex != -1) {strReturn = strReturn + "<SelectedImageIndex>" + SelectedImageIndex.ToString() + "</SelectedImageIndex>\r\n";}
				if (Subject.Length > 0) {strReturn = strReturn + "<Subject>" + SecurityElement.Escape(Subject) + "</Subject>\r\n";}
				// The string values are written with <, >, & and quotes escaped; the reader's
				// InnerText turns them back.
				if (Text.Length > 0) {strReturn = strReturn + "<Text>" + SecurityElement.Escape(Text) + "</Text>\r\n";}

				for (nIndex = 0; nIndex < CellFormat.Count; nIndex++)
					strReturn = strReturn + CellFormat[nIndex].XMLString;

				for (nIndex = 0; nIndex < Items.Count; nIndex++)
					strReturn = strReturn + Items[nIndex].XMLString;
				
				strReturn = strReturn + "</NODEITEM>\r\n";
				return strReturn;
			}

			set {}
		}

		[Category("NodeItem"), Description("Gets the path from the root tree node to the current node item."), Browsable(false)]
		public string FullPath
		{get {return this.NodeFullPath();}}

		/// <summary>
		/// Joins the Text of the root and each ancestor down to this item with a backslash. A root
		/// "A" with a child "B" gives "A\B", using the whole Text including any break characters.
		/// </summary>
		public string NodeFullPath()
		{
			string strReturn = string.Empty;
			if (m_objParent == null)
				strReturn = Text;
			else
				strReturn = m_objParent.NodeFullPath() + "\\" + Text;

			return strReturn;
		}
	}    
}
