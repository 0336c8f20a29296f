/*
 * A bar of lists, in three layouts (ControlType): Explorer, collapsible lists one under the other;
 * Outlook, the selected list (ListIndex) filling the top with the lists as bars below it, those
 * from index FixedBars - 1 on as small buttons in a bottom strip; MultiColumn, collapsible lists
 * whose items stand in a grid. The lists are child controls (zalvevikExplorerList); one added to
 * Controls joins Lists. This part holds the settings, the events and the pointer handling;
 * zalvevikExplorerBar.LayoutAndPaint.cs lays out and paints. Every setting repaints.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Zalvevik.WinControl.ExplorerBar
{
	public partial class zalvevikExplorerBar : System.Windows.Forms.Panel
	{
		#region Member Variables
		private ExplorerListCollection m_arrLists;
		private ContentAlignment m_enumArrowAlign = ContentAlignment.MiddleRight;
		private Color m_clrArrowColor = Color.FromArgb(33, 93, 198);
		private Image m_imgArrowDown = null;
		private Image m_imgArrowUp = null;
		private Point m_ptArrowOffset = Point.Empty;
		private enumArrowStyle m_enumArrowStyle = enumArrowStyle.Light;
		private Color m_clrBackColorTo = Color.Empty;
		private enumFillType m_enumBackFillType = enumFillType.Vertical;
		private Color m_clrBorderColor = SystemColors.ControlDark;
		private enumBorderType m_enumBorderType = enumBorderType.None;
		private enumControlStyle m_enumControlStyle = enumControlStyle.Blue;
		private enumControlType m_enumControlType = enumControlType.Explorer;
		private int m_nFixedBars = 0;
		private enumHighlightType m_enumHighlightType = enumHighlightType.Colors;
		private Color m_clrItemBackColor = Color.FromArgb(214, 223, 247);
		private Color m_clrItemBackColorTo = Color.Empty;
		private Color m_clrItemBackColorOver = Color.Empty;
		private Color m_clrItemBackColorSelect = Color.Empty;
		private Color m_clrItemBorderColor = Color.Empty;
		private Color m_clrItemBorderColorSelect = Color.Empty;
		private Font m_fntItemFont = null;
		private Font m_fntItemFontOver = null;
		private Color m_clrItemForeColor = Color.FromArgb(33, 93, 198);
		private Color m_clrItemForeColorOver = Color.Empty;
		private Color m_clrItemForeColorSelect = Color.Empty;
		private int m_nItemHeightOffset = 8;
		private ImageList m_objItemImages = null;
		private ContentAlignment m_enumItemTextAlign = ContentAlignment.MiddleLeft;
		private Color m_clrListBackColor = Color.White;
		private Color m_clrListBackColorTo = Color.FromArgb(198, 211, 247);
		private Color m_clrListBackColorOver = Color.Empty;
		private Color m_clrListBackColorOverTo = Color.Empty;
		private Color m_clrListBackColorSelect = Color.Empty;
		private Color m_clrListBackColorSelectTo = Color.Empty;
		private Color m_clrListBorderColor = Color.Empty;
		private enumBorderType m_enumListBorderType = enumBorderType.None;
		private enumFillType m_enumListFillType = enumFillType.Horizontal;
		private Font m_fntListFont = null;
		private Font m_fntListFontOver = null;
		private Image m_imgListFooter = null;
		private Image m_imgListHeader = null;
		private Color m_clrListForeColor = Color.FromArgb(33, 93, 198);
		private Color m_clrListForeColorOver = Color.Empty;
		private Color m_clrListForeColorSelect = Color.Empty;
		private int m_nListHeight = 25;
		private Point m_ptListImageOffset = new Point(2, 0);
		private ImageList m_objListImages = null;
		private int m_nListIndex = 0;
		private int m_nListLeftNotch = 0;
		private int m_nListRightNotch = 0;
		private int m_nListMargin = 8;
		private bool m_bListOutline = true;
		private Color m_clrListOutlineColor = Color.Empty;
		private ImageList m_objListSmallImages = null;
		private int m_nListTextIndent = 0;
		private Color m_clrMaskColor = Color.Empty;
		private bool m_bMultiColumns = false;
		private Color m_clrNavButtonBackColor = SystemColors.Control;
		private Color m_clrNavButtonBackColorTo = Color.Empty;
		private Color m_clrNavButtonBorderColor = SystemColors.ControlDark;
		private enumBorderType m_enumNavButtonBorderType = enumBorderType.RaisedThin;
		private enumFillType m_enumNavButtonFillType = enumFillType.Vertical;
		private int m_nNavButtonSize = 17;
		private int m_nScrollBreaks = 1;
		private int m_nScrollSpeed = 4;
		private bool m_bSmoothScroll = false;
		private Color m_clrSplitterBackColor = Color.Empty;
		private Color m_clrSplitterBackColorTo = Color.Empty;
		private enumFillType m_enumSplitterFillType = enumFillType.Vertical;
		private bool m_bWordWrap = false;

		private bool m_bFirstDrawn = false;
		/// <summary>
		/// List and item under the pointer, the selected item, and the item the left button went
		/// down on; -1 where none.
		/// </summary>
		private int m_nOverList = -1;
		private int m_nOverItem = -1;
		private int m_nSelList = -1;
		private int m_nSelItem = -1;
		private int m_nPressList = -1;
		private int m_nPressItem = -1;
		private Point m_ptPress = Point.Empty;
		/// <summary>
		/// Scroll of the Outlook content area in pixels, and where a nav button click moves it.
		/// </summary>
		private int m_nContentScroll = 0;
		private int m_nContentTarget = 0;
		private Timer m_objScrollTimer;
		private VScrollBar m_objScrollBar;
		#endregion

		#region Events
		public event FirstDrawEventHandler FirstDraw;
		public event ItemOverEventHandler ItemOver;
		public event DragOutEventHandler DragOut;
		#endregion

		public zalvevikExplorerBar()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
				ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
			m_arrLists = new ExplorerListCollection(this);
			m_objScrollTimer = new Timer();
			m_objScrollTimer.Interval = 15;
			m_objScrollTimer.Tick += new EventHandler(OnScrollTick);
			m_objScrollBar = new VScrollBar();
			m_objScrollBar.Visible = false;
			m_objScrollBar.ValueChanged += new EventHandler(OnScrollBarValueChanged);
			Controls.Add(m_objScrollBar);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				m_objScrollTimer.Dispose();
			base.Dispose(disposing);
		}

		#region Properties
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ExplorerListCollection Lists
		{
			get
			{
				return m_arrLists;
			}
		}

		/// <summary>
		/// Where the expand arrow sits in a list header.
		/// </summary>
		public ContentAlignment ArrowAlign
		{
			get
			{
				return m_enumArrowAlign;
			}
			set
			{
				m_enumArrowAlign = value;
				RefreshBar();
			}
		}

		public Color ArrowColor
		{
			get
			{
				return m_clrArrowColor;
			}
			set
			{
				m_clrArrowColor = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Images drawn for a collapsed (ArrowDown) and an expanded (ArrowUp) list instead of the
		/// drawn arrows.
		/// </summary>
		public Image ArrowDown
		{
			get
			{
				return m_imgArrowDown;
			}
			set
			{
				m_imgArrowDown = value;
				RefreshBar();
			}
		}

		public Image ArrowUp
		{
			get
			{
				return m_imgArrowUp;
			}
			set
			{
				m_imgArrowUp = value;
				RefreshBar();
			}
		}

		public Point ArrowOffset
		{
			get
			{
				return m_ptArrowOffset;
			}
			set
			{
				m_ptArrowOffset = value;
				RefreshBar();
			}
		}

		public enumArrowStyle ArrowStyle
		{
			get
			{
				return m_enumArrowStyle;
			}
			set
			{
				m_enumArrowStyle = value;
				RefreshBar();
			}
		}

		public Color BackColorTo
		{
			get
			{
				return m_clrBackColorTo;
			}
			set
			{
				m_clrBackColorTo = value;
				RefreshBar();
			}
		}

		public enumFillType BackFillType
		{
			get
			{
				return m_enumBackFillType;
			}
			set
			{
				m_enumBackFillType = value;
				RefreshBar();
			}
		}

		public Color BorderColor
		{
			get
			{
				return m_clrBorderColor;
			}
			set
			{
				m_clrBorderColor = value;
				RefreshBar();
			}
		}

		public enumBorderType BorderType
		{
			get
			{
				return m_enumBorderType;
			}
			set
			{
				m_enumBorderType = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Assigning a style sets the bar's colours, fonts, borders, layout and list height to that
		/// preset; the image lists stay as they are.
		/// </summary>
		public enumControlStyle ControlStyle
		{
			get
			{
				return m_enumControlStyle;
			}
			set
			{
				m_enumControlStyle = value;
				ApplyStyle(value);
				RefreshBar();
			}
		}

		public enumControlType ControlType
		{
			get
			{
				return m_enumControlType;
			}
			set
			{
				m_enumControlType = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// In the Outlook layout, lists 0 to FixedBars - 2 are full bars and the rest small buttons
		/// in the bottom strip; 0 keeps every list a full bar.
		/// </summary>
		public int FixedBars
		{
			get
			{
				return m_nFixedBars;
			}
			set
			{
				m_nFixedBars = value;
				RefreshBar();
			}
		}

		public enumHighlightType HighlightType
		{
			get
			{
				return m_enumHighlightType;
			}
			set
			{
				m_enumHighlightType = value;
				RefreshBar();
			}
		}

		public Color ItemBackColor
		{
			get
			{
				return m_clrItemBackColor;
			}
			set
			{
				m_clrItemBackColor = value;
				RefreshBar();
			}
		}

		public Color ItemBackColorTo
		{
			get
			{
				return m_clrItemBackColorTo;
			}
			set
			{
				m_clrItemBackColorTo = value;
				RefreshBar();
			}
		}

		public Color ItemBackColorOver
		{
			get
			{
				return m_clrItemBackColorOver;
			}
			set
			{
				m_clrItemBackColorOver = value;
				RefreshBar();
			}
		}

		public Color ItemBackColorSelect
		{
			get
			{
				return m_clrItemBackColorSelect;
			}
			set
			{
				m_clrItemBackColorSelect = value;
				RefreshBar();
			}
		}

		public Color ItemBorderColor
		{
			get
			{
				return m_clrItemBorderColor;
			}
			set
			{
				m_clrItemBorderColor = value;
				RefreshBar();
			}
		}

		public Color ItemBorderColorSelect
		{
			get
			{
				return m_clrItemBorderColorSelect;
			}
			set
			{
				m_clrItemBorderColorSelect = value;
				RefreshBar();
			}
		}

		public Font ItemFont
		{
			get
			{
				return m_fntItemFont != null ? m_fntItemFont : Font;
			}
			set
			{
				m_fntItemFont = value;
				RefreshBar();
			}
		}

		public Font ItemFontOver
		{
			get
			{
				return m_fntItemFontOver != null ? m_fntItemFontOver : ItemFont;
			}
			set
			{
				m_fntItemFontOver = value;
				RefreshBar();
			}
		}

		public Color ItemForeColor
		{
			get
			{
				return m_clrItemForeColor;
			}
			set
			{
				m_clrItemForeColor = value;
				RefreshBar();
			}
		}

		public Color ItemForeColorOver
		{
			get
			{
				return m_clrItemForeColorOver;
			}
			set
			{
				m_clrItemForeColorOver = value;
				RefreshBar();
			}
		}

		public Color ItemForeColorSelect
		{
			get
			{
				return m_clrItemForeColorSelect;
			}
			set
			{
				m_clrItemForeColorSelect = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Pixels an item row (or cell) is higher than its text or image.
		/// </summary>
		public int ItemHeightOffset
		{
			get
			{
				return m_nItemHeightOffset;
			}
			set
			{
				m_nItemHeightOffset = value;
				RefreshBar();
			}
		}

		public ImageList ItemImages
		{
			get
			{
				return m_objItemImages;
			}
			set
			{
				m_objItemImages = value;
				RefreshBar();
			}
		}

		public ContentAlignment ItemTextAlign
		{
			get
			{
				return m_enumItemTextAlign;
			}
			set
			{
				m_enumItemTextAlign = value;
				RefreshBar();
			}
		}

		public Color ListBackColor
		{
			get
			{
				return m_clrListBackColor;
			}
			set
			{
				m_clrListBackColor = value;
				RefreshBar();
			}
		}

		public Color ListBackColorTo
		{
			get
			{
				return m_clrListBackColorTo;
			}
			set
			{
				m_clrListBackColorTo = value;
				RefreshBar();
			}
		}

		public Color ListBackColorOver
		{
			get
			{
				return m_clrListBackColorOver;
			}
			set
			{
				m_clrListBackColorOver = value;
				RefreshBar();
			}
		}

		public Color ListBackColorOverTo
		{
			get
			{
				return m_clrListBackColorOverTo;
			}
			set
			{
				m_clrListBackColorOverTo = value;
				RefreshBar();
			}
		}

		public Color ListBackColorSelect
		{
			get
			{
				return m_clrListBackColorSelect;
			}
			set
			{
				m_clrListBackColorSelect = value;
				RefreshBar();
			}
		}

		public Color ListBackColorSelectTo
		{
			get
			{
				return m_clrListBackColorSelectTo;
			}
			set
			{
				m_clrListBackColorSelectTo = value;
				RefreshBar();
			}
		}

		public Color ListBorderColor
		{
			get
			{
				return m_clrListBorderColor;
			}
			set
			{
				m_clrListBorderColor = value;
				RefreshBar();
			}
		}

		public enumBorderType ListBorderType
		{
			get
			{
				return m_enumListBorderType;
			}
			set
			{
				m_enumListBorderType = value;
				RefreshBar();
			}
		}

		public enumFillType ListFillType
		{
			get
			{
				return m_enumListFillType;
			}
			set
			{
				m_enumListFillType = value;
				RefreshBar();
			}
		}

		public Font ListFont
		{
			get
			{
				return m_fntListFont != null ? m_fntListFont : Font;
			}
			set
			{
				m_fntListFont = value;
				RefreshBar();
			}
		}

		public Font ListFontOver
		{
			get
			{
				return m_fntListFontOver != null ? m_fntListFontOver : ListFont;
			}
			set
			{
				m_fntListFontOver = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Drawn under the body of each expanded list, and behind each list header, in the
		/// Explorer layout.
		/// </summary>
		public Image ListFooterImage
		{
			get
			{
				return m_imgListFooter;
			}
			set
			{
				m_imgListFooter = value;
				RefreshBar();
			}
		}

		public Image ListHeaderImage
		{
			get
			{
				return m_imgListHeader;
			}
			set
			{
				m_imgListHeader = value;
				RefreshBar();
			}
		}

		public Color ListForeColor
		{
			get
			{
				return m_clrListForeColor;
			}
			set
			{
				m_clrListForeColor = value;
				RefreshBar();
			}
		}

		public Color ListForeColorOver
		{
			get
			{
				return m_clrListForeColorOver;
			}
			set
			{
				m_clrListForeColorOver = value;
				RefreshBar();
			}
		}

		public Color ListForeColorSelect
		{
			get
			{
				return m_clrListForeColorSelect;
			}
			set
			{
				m_clrListForeColorSelect = value;
				RefreshBar();
			}
		}

		public int ListHeight
		{
			get
			{
				return m_nListHeight;
			}
			set
			{
				m_nListHeight = value;
				RefreshBar();
			}
		}

		public Point ListImageOffset
		{
			get
			{
				return m_ptListImageOffset;
			}
			set
			{
				m_ptListImageOffset = value;
				RefreshBar();
			}
		}

		public ImageList ListImages
		{
			get
			{
				return m_objListImages;
			}
			set
			{
				m_objListImages = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// The list the Outlook layout shows. It may be set before the lists exist; a value past
		/// the last list shows the last one.
		/// </summary>
		public int ListIndex
		{
			get
			{
				return m_nListIndex;
			}
			set
			{
				m_nListIndex = value;
				m_nContentScroll = m_nContentTarget = 0;
				RefreshBar();
			}
		}

		/// <summary>
		/// Pixels cut off the top left and top right corners of a list header.
		/// </summary>
		public int ListLeftNotch
		{
			get
			{
				return m_nListLeftNotch;
			}
			set
			{
				m_nListLeftNotch = value;
				RefreshBar();
			}
		}

		public int ListRightNotch
		{
			get
			{
				return m_nListRightNotch;
			}
			set
			{
				m_nListRightNotch = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Space around and between the lists in the Explorer and MultiColumn layouts.
		/// </summary>
		public int ListMargin
		{
			get
			{
				return m_nListMargin;
			}
			set
			{
				m_nListMargin = value;
				RefreshBar();
			}
		}

		public bool ListOutline
		{
			get
			{
				return m_bListOutline;
			}
			set
			{
				m_bListOutline = value;
				RefreshBar();
			}
		}

		public Color ListOutlineColor
		{
			get
			{
				return m_clrListOutlineColor;
			}
			set
			{
				m_clrListOutlineColor = value;
				RefreshBar();
			}
		}

		public ImageList ListSmallImages
		{
			get
			{
				return m_objListSmallImages;
			}
			set
			{
				m_objListSmallImages = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// X of the header text from the header's left; 0 places it after the header image.
		/// </summary>
		public int ListTextIndent
		{
			get
			{
				return m_nListTextIndent;
			}
			set
			{
				m_nListTextIndent = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// This colour is transparent in every image the bar draws; Empty masks nothing.
		/// </summary>
		public Color MaskColor
		{
			get
			{
				return m_clrMaskColor;
			}
			set
			{
				m_clrMaskColor = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// In the MultiColumn layout, as many columns as fit; false keeps one.
		/// </summary>
		public bool MultiColumns
		{
			get
			{
				return m_bMultiColumns;
			}
			set
			{
				m_bMultiColumns = value;
				RefreshBar();
			}
		}

		public Color NavButtonBackColor
		{
			get
			{
				return m_clrNavButtonBackColor;
			}
			set
			{
				m_clrNavButtonBackColor = value;
				RefreshBar();
			}
		}

		public Color NavButtonBackColorTo
		{
			get
			{
				return m_clrNavButtonBackColorTo;
			}
			set
			{
				m_clrNavButtonBackColorTo = value;
				RefreshBar();
			}
		}

		public Color NavButtonBorderColor
		{
			get
			{
				return m_clrNavButtonBorderColor;
			}
			set
			{
				m_clrNavButtonBorderColor = value;
				RefreshBar();
			}
		}

		public enumBorderType NavButtonBorderType
		{
			get
			{
				return m_enumNavButtonBorderType;
			}
			set
			{
				m_enumNavButtonBorderType = value;
				RefreshBar();
			}
		}

		public enumFillType NavButtonFillType
		{
			get
			{
				return m_enumNavButtonFillType;
			}
			set
			{
				m_enumNavButtonFillType = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Side of the square buttons that scroll the items of the Outlook content area.
		/// </summary>
		public int NavButtonSize
		{
			get
			{
				return m_nNavButtonSize;
			}
			set
			{
				m_nNavButtonSize = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Items one click of a nav button scrolls.
		/// </summary>
		public int ScrollBreaks
		{
			get
			{
				return m_nScrollBreaks;
			}
			set
			{
				m_nScrollBreaks = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// Pixels each step of a smooth scroll moves.
		/// </summary>
		public int ScrollSpeed
		{
			get
			{
				return m_nScrollSpeed;
			}
			set
			{
				m_nScrollSpeed = value;
				RefreshBar();
			}
		}

		/// <summary>
		/// True: the nav buttons slide the items in steps instead of moving them at once.
		/// </summary>
		public bool SmoothScroll
		{
			get
			{
				return m_bSmoothScroll;
			}
			set
			{
				m_bSmoothScroll = value;
				RefreshBar();
			}
		}

		public Color SplitterBackColor
		{
			get
			{
				return m_clrSplitterBackColor;
			}
			set
			{
				m_clrSplitterBackColor = value;
				RefreshBar();
			}
		}

		public Color SplitterBackColorTo
		{
			get
			{
				return m_clrSplitterBackColorTo;
			}
			set
			{
				m_clrSplitterBackColorTo = value;
				RefreshBar();
			}
		}

		public enumFillType SplitterFillType
		{
			get
			{
				return m_enumSplitterFillType;
			}
			set
			{
				m_enumSplitterFillType = value;
				RefreshBar();
			}
		}

		public bool WordWrap
		{
			get
			{
				return m_bWordWrap;
			}
			set
			{
				m_bWordWrap = value;
				RefreshBar();
			}
		}
		#endregion

		#region Methods
		/// <summary>
		/// Lays out again and repaints; the lists call it when they or their items change.
		/// </summary>
		internal void RefreshBar()
		{
			ArrangeLists();
			Invalidate();
		}

		/// <summary>
		/// ListIndex limited to the lists there are; -1 without lists.
		/// </summary>
		private int SelectedList
		{
			get
			{
				return m_arrLists.Count == 0 ? -1 : Math.Max(0, Math.Min(m_nListIndex, m_arrLists.Count - 1));
			}
		}

		protected override void OnControlAdded(ControlEventArgs e)
		{
			base.OnControlAdded(e);
			zalvevikExplorerList objList = e.Control as zalvevikExplorerList;
			if (objList != null && !m_arrLists.Contains(objList))
				m_arrLists.Append(objList);
			RefreshBar();
		}

		protected override void OnLayout(LayoutEventArgs levent)
		{
			base.OnLayout(levent);
			ArrangeLists();
		}

		private void OnScrollBarValueChanged(object sender, EventArgs e)
		{
			RefreshBar();
		}
		#endregion

		#region Methods - Mouse
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button != MouseButtons.Left)
				return;
			int nList, nItem;
			HitPart enumPart = HitTest(e.Location, out nList, out nItem);
			switch (enumPart)
			{
				case HitPart.Header:
					if (m_enumControlType == enumControlType.Outlook)
						ListIndex = nList;
					else
						m_arrLists[nList].State = m_arrLists[nList].Expanded ? zalvevikExplorerList.enumState.Collapsed : zalvevikExplorerList.enumState.Expanded;
					break;
				case HitPart.NavUp:
				case HitPart.NavDown:
					ScrollContent(enumPart == HitPart.NavUp ? -1 : 1);
					break;
				case HitPart.Item:
					m_nSelList = m_nPressList = nList;
					m_nSelItem = m_nPressItem = nItem;
					m_ptPress = e.Location;
					Invalidate();
					break;
			}
		}

		/// <summary>
		/// MouseMove goes to its handlers first. Then a drag from an item raises DragOut once the
		/// pointer has left the drag rectangle; otherwise a change of list or item under the pointer
		/// raises ItemOver.
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (m_nPressItem >= 0 && (e.Button & MouseButtons.Left) != 0)
			{
				Size szDrag = SystemInformation.DragSize;
				Rectangle rcDrag = new Rectangle(m_ptPress.X - szDrag.Width / 2, m_ptPress.Y - szDrag.Height / 2, szDrag.Width, szDrag.Height);
				if (!rcDrag.Contains(e.Location))
				{
					DragOutEventArgs objArgs = new DragOutEventArgs();
					objArgs.ListIndex = m_nPressList;
					objArgs.ItemIndex = m_nPressItem;
					m_nPressList = m_nPressItem = -1;
					if (DragOut != null)
						DragOut(this, objArgs);
					m_nOverList = m_nOverItem = -1;
					Invalidate();
				}
				return;
			}
			int nList, nItem;
			HitTest(e.Location, out nList, out nItem);
			SetOver(nList, nItem, false);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			m_nPressList = m_nPressItem = -1;
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			SetOver(-1, -1, false);
		}

		/// <summary>
		/// After the DragDrop handlers, ItemOver reports the list and item at the drop point.
		/// </summary>
		protected override void OnDragDrop(DragEventArgs drgevent)
		{
			base.OnDragDrop(drgevent);
			int nList, nItem;
			HitTest(PointToClient(new Point(drgevent.X, drgevent.Y)), out nList, out nItem);
			SetOver(nList, nItem, true);
		}

		private void SetOver(int nList, int nItem, bool bAlways)
		{
			if (!bAlways && nList == m_nOverList && nItem == m_nOverItem)
				return;
			m_nOverList = nList;
			m_nOverItem = nItem;
			Invalidate();
			if (ItemOver != null)
			{
				ItemOverEventArgs objArgs = new ItemOverEventArgs();
				objArgs.ListIndex = nList;
				objArgs.ItemIndex = nItem;
				ItemOver(this, objArgs);
			}
		}

		/// <summary>
		/// Moves the Outlook content by ScrollBreaks items up (-1) or down (1), in ScrollSpeed
		/// steps when SmoothScroll is on.
		/// </summary>
		private void ScrollContent(int nDirection)
		{
			int nList = SelectedList;
			zalvevikExplorerList objList = m_arrLists[nList];
			int nStep = objList.Items.Count > 0 ? objList.ItemRects[0].Height : m_nListHeight;
			m_nContentTarget = Math.Max(0, Math.Min(m_nContentTarget + nDirection * nStep * Math.Max(1, m_nScrollBreaks), ContentOverflow(objList)));
			if (m_bSmoothScroll)
				m_objScrollTimer.Start();
			else
				m_nContentScroll = m_nContentTarget;
			RefreshBar();
		}

		private void OnScrollTick(object sender, EventArgs e)
		{
			int nStep = Math.Max(1, m_nScrollSpeed);
			if (Math.Abs(m_nContentTarget - m_nContentScroll) <= nStep)
			{
				m_nContentScroll = m_nContentTarget;
				m_objScrollTimer.Stop();
			}
			else
				m_nContentScroll += Math.Sign(m_nContentTarget - m_nContentScroll) * nStep;
			RefreshBar();
		}
		#endregion
	}

	/// <summary>
	/// The lists of a bar, in the order the bar shows them. A list joins it by being added to the
	/// bar's controls, so Add and AddRange add to those.
	/// </summary>
	public class ExplorerListCollection : CollectionBase
	{
		private zalvevikExplorerBar m_objBar;

		internal ExplorerListCollection(zalvevikExplorerBar objBar)
		{
			m_objBar = objBar;
		}

		public zalvevikExplorerList Add(string strTitle)
		{
			return Add(strTitle, -1);
		}

		public zalvevikExplorerList Add(string strTitle, int nImageIndex)
		{
			zalvevikExplorerList objList = new zalvevikExplorerList();
			objList.Title = strTitle;
			objList.ImageIndex = nImageIndex;
			m_objBar.Controls.Add(objList);
			return objList;
		}

		/// <summary>
		/// Adds the lists that are not in the bar yet; none is added twice.
		/// </summary>
		public void AddRange(zalvevikExplorerList[] arrLists)
		{
			foreach (zalvevikExplorerList objList in arrLists)
				if (!Contains(objList))
					m_objBar.Controls.Add(objList);
		}

		public zalvevikExplorerList this[int nIndex]
		{
			get { return (zalvevikExplorerList)List[nIndex]; }
		}

		internal bool Contains(zalvevikExplorerList objList)
		{
			return List.Contains(objList);
		}

		internal void Append(zalvevikExplorerList objList)
		{
			List.Add(objList);
		}
	}
}
