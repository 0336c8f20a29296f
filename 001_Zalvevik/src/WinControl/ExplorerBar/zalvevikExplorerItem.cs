/*
 * One item of an explorer list: its text, image and colours. Empty colours take the list's or the
 * bar's. The item itself is what a drag out of the bar carries.
 */
using System.Drawing;

namespace Zalvevik.WinControl.ExplorerBar
{
	public class zalvevikExplorerItem
	{
		private string m_strText = "";
		private int m_nImageIndex = -1;
		private int m_nCtrlID = 0;
		private Color m_clrBackColor = Color.Empty;
		private Color m_clrBackColorTo = Color.Empty;
		private Color m_clrForeColor = Color.Empty;
		private Color m_clrForeColorOver = Color.Empty;
		private Image m_imgBackground = null;
		/// <summary>
		/// The list holding the item, told of each change so that the bar repaints.
		/// </summary>
		internal zalvevikExplorerList Owner = null;

		public zalvevikExplorerItem()
		{
		}

		public zalvevikExplorerItem(string strText)
		{
			m_strText = strText;
		}

		public string Text
		{
			get
			{
				return m_strText;
			}
			set
			{
				m_strText = value;
				Changed();
			}
		}

		/// <summary>
		/// Index into the bar's ItemImages; -1 for none.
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
		/// A number the program gives the item to tell it apart; the bar does not read it.
		/// </summary>
		public int CtrlID
		{
			get
			{
				return m_nCtrlID;
			}
			set
			{
				m_nCtrlID = value;
			}
		}

		public Color BackColor
		{
			get
			{
				return m_clrBackColor;
			}
			set
			{
				m_clrBackColor = value;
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

		public Color ForeColor
		{
			get
			{
				return m_clrForeColor;
			}
			set
			{
				m_clrForeColor = value;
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

		/// <summary>
		/// Drawn behind the item instead of its colours, in the Explorer layout.
		/// </summary>
		public Image BackgroundImage
		{
			get
			{
				return m_imgBackground;
			}
			set
			{
				m_imgBackground = value;
				Changed();
			}
		}

		private void Changed()
		{
			if (Owner != null)
				Owner.Changed();
		}
	}
}
