/*
 * One list of an explorer bar: a header with a title and images, and a body that holds either
 * items, which the bar draws, or child controls (Panel), shown in this container where the bar
 * places it. Colours, fonts and fill set on the list override the bar's item settings for its
 * body. Every change is passed to the bar, which lays out and repaints.
 */
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Zalvevik.WinControl.ExplorerBar
{
	public class zalvevikExplorerList : System.Windows.Forms.Panel
	{
		public enum enumState { Expanded, Collapsed }

		private string m_strTitle = "";
		private int m_nImageIndex = -1;
		private int m_nImageSmallIndex = -1;
		private int m_nPanelHeight = 100;
		private bool m_bPanel = false;
		private bool m_bBackColorSet = false;
		private bool m_bForeColorSet = false;
		private bool m_bFontSet = false;
		private Image m_imgImage = null;
		private Font m_fntFontOver = null;
		private Color m_clrBackColorTo = Color.Empty;
		private Color m_clrForeColorOver = Color.Empty;
		private enumState m_enumState = enumState.Collapsed;
		private enumFillType m_enumFillType = enumFillType.Default;
		private ExplorerItemCollection m_arrItems;

		/// <summary>
		/// Header, body and items in the bar's content coordinates, set by the bar's layout.
		/// </summary>
		internal Rectangle HeaderRect = Rectangle.Empty;
		internal Rectangle BodyRect = Rectangle.Empty;
		internal Rectangle[] ItemRects = new Rectangle[0];

		public zalvevikExplorerList()
		{
			m_arrItems = new ExplorerItemCollection(this);
			Visible = false;
		}

		public string Title
		{
			get
			{
				return m_strTitle;
			}
			set
			{
				m_strTitle = value;
				Changed();
			}
		}

		/// <summary>
		/// Index into the bar's ListImages for the header; -1 for none.
		/// </summary>
		public int ImageIndex
		{
			get
			{
				return m_nImageIndex;
			}
			set
			{
				m_nImageIndex = value;
				Changed();
			}
		}

		/// <summary>
		/// Index into the bar's ListSmallImages, for the Outlook layout's small buttons.
		/// </summary>
		public int ImageSmallIndex
		{
			get
			{
				return m_nImageSmallIndex;
			}
			set
			{
				m_nImageSmallIndex = value;
				Changed();
			}
		}

		/// <summary>
		/// Header image drawn instead of ListImages, in the Explorer layout.
		/// </summary>
		public Image Image
		{
			get
			{
				return m_imgImage;
			}
			set
			{
				m_imgImage = value;
				Changed();
			}
		}

		public enumState State
		{
			get
			{
				return m_enumState;
			}
			set
			{
				m_enumState = value;
				Changed();
			}
		}

		/// <summary>
		/// True: the body shows this list's child controls, PanelHeight high, instead of items.
		/// </summary>
		public bool Panel
		{
			get
			{
				return m_bPanel;
			}
			set
			{
				m_bPanel = value;
				Changed();
			}
		}

		public int PanelHeight
		{
			get
			{
				return m_nPanelHeight;
			}
			set
			{
				m_nPanelHeight = value;
				Changed();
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
				Changed();
			}
		}

		public Color ForeColorOver
		{
			get
			{
				return m_clrForeColorOver;
			}
			set
			{
				m_clrForeColorOver = value;
				Changed();
			}
		}

		public Font FontOver
		{
			get
			{
				return m_fntFontOver;
			}
			set
			{
				m_fntFontOver = value;
				Changed();
			}
		}

		public enumFillType FillType
		{
			get
			{
				return m_enumFillType;
			}
			set
			{
				m_enumFillType = value;
				Changed();
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ExplorerItemCollection Items
		{
			get
			{
				return m_arrItems;
			}
		}

		/// <summary>
		/// The inherited colours and font read back the parent's when reset with Color.Empty or
		/// null, so whether the list sets its own is kept here.
		/// </summary>
		public override Color BackColor
		{
			get
			{
				return base.BackColor;
			}
			set
			{
				base.BackColor = value;
				m_bBackColorSet = !value.IsEmpty;
				Changed();
			}
		}

		public override Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				base.ForeColor = value;
				m_bForeColorSet = !value.IsEmpty;
				Changed();
			}
		}

		public override Font Font
		{
			get
			{
				return base.Font;
			}
			set
			{
				base.Font = value;
				m_bFontSet = value != null;
				Changed();
			}
		}

		internal bool HasBackColor
		{
			get
			{
				return m_bBackColorSet;
			}
		}

		internal bool HasForeColor
		{
			get
			{
				return m_bForeColorSet;
			}
		}

		internal bool HasFont
		{
			get
			{
				return m_bFontSet;
			}
		}

		internal bool Expanded
		{
			get
			{
				return m_enumState == enumState.Expanded;
			}
		}

		/// <summary>
		/// Tells the bar holding the list to lay out and repaint.
		/// </summary>
		internal void Changed()
		{
			zalvevikExplorerBar objBar = Parent as zalvevikExplorerBar;
			if (objBar != null)
				objBar.RefreshBar();
		}
	}

	/// <summary>
	/// The items of a list.
	/// </summary>
	public class ExplorerItemCollection : CollectionBase
	{
		private zalvevikExplorerList m_objOwner;

		internal ExplorerItemCollection(zalvevikExplorerList objOwner)
		{
			m_objOwner = objOwner;
		}

		public int Add(zalvevikExplorerItem objItem)
		{
			return List.Add(objItem);
		}

		public zalvevikExplorerItem Add(string strText)
		{
			return Add(strText, -1);
		}

		public zalvevikExplorerItem Add(string strText, int nImageIndex)
		{
			zalvevikExplorerItem objItem = new zalvevikExplorerItem(strText);
			objItem.ImageIndex = nImageIndex;
			List.Add(objItem);
			return objItem;
		}

		/// <summary>
		/// Puts a new item before the one at nIndex.
		/// </summary>
		public zalvevikExplorerItem Insert(int nIndex, string strText, int nImageIndex)
		{
			zalvevikExplorerItem objItem = new zalvevikExplorerItem(strText);
			objItem.ImageIndex = nImageIndex;
			List.Insert(nIndex, objItem);
			return objItem;
		}

		public zalvevikExplorerItem this[int nIndex]
		{
			get { return (zalvevikExplorerItem)List[nIndex]; }
		}

		protected override void OnInsertComplete(int nIndex, object value)
		{
			((zalvevikExplorerItem)value).Owner = m_objOwner;
			m_objOwner.Changed();
		}
	}
}
