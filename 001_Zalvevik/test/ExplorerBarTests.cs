/*
 * Drives a zalvevikExplorerBar on a real form placed at the screen origin, so control coordinates
 * map to fixed screen points for the pointer input. xUnit builds a fresh instance for each test,
 * so every test gets its own form, its own 200x300 bar and its own four-image list, and Dispose
 * closes the form. Lists are built with DesignerList and the form is shown and pumped with Show.
 * Input then goes through UserInput, and results are checked through events, properties or pixels
 * sampled from Picture. ItemOver reports are collected as "list,item" strings, where -1 means no
 * list or no item.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using Zalvevik.WinControl.ExplorerBar;

namespace Zalvevik.Tests
{
	/// <summary>
	/// The explorer bar's jobs, on a form that builds its bar as the demo window does: lists added
	/// to the bar's controls, their settings after, Lists.AddRange last.
	/// </summary>
	public class ExplorerBarTests : IDisposable
	{
		private readonly Form m_objForm = new Form();
		private readonly zalvevikExplorerBar m_objBar = new zalvevikExplorerBar();

		public ExplorerBarTests()
		{
			// Manual placement at (0,0) keeps PointToScreen results predictable. The 260-wide
			// client leaves 60 pixels to the right of the 200-wide bar for off-bar moves such as
			// x=230.
			m_objForm.StartPosition = FormStartPosition.Manual;
			m_objForm.Location = Point.Empty;
			m_objForm.ClientSize = new Size(260, 320);
			m_objBar.SetBounds(0, 0, 200, 300);
			// Four 16-pixel images make ImageIndex values 0 to 3 valid for the items the tests
			// add.
			m_objBar.ItemImages = Images(4, 16);
			m_objForm.Controls.Add(m_objBar);
		}

		public void Dispose()
		{
			m_objForm.Dispose();
		}

		/// <summary>
		/// The bitmaps are blank; only their count and size matter.
		/// </summary>
		private static ImageList Images(int nCount, int nSize)
		{
			ImageList objImages = new ImageList();
			objImages.ImageSize = new Size(nSize, nSize);
			for (int i = 0; i < nCount; i++)
				objImages.Images.Add(new Bitmap(nSize, nSize));
			return objImages;
		}

		/// <summary>
		/// Adds the list to the bar's Controls before Title and State are set, which is the
		/// designer order. The list is not passed to Lists here, yet the first test finds such
		/// lists in Lists.
		/// </summary>
		private zalvevikExplorerList DesignerList(string strTitle, zalvevikExplorerList.enumState enumState)
		{
			zalvevikExplorerList objList = new zalvevikExplorerList();
			m_objBar.Controls.Add(objList);
			objList.Title = strTitle;
			objList.State = enumState;
			return objList;
		}

		/// <summary>
		/// Pumping after Show lets the bar lay out and paint before any input or pixel check.
		/// </summary>
		private void Show()
		{
			m_objForm.Show();
			UserInput.Pump();
		}

		/// <summary>
		/// Renders the whole bar at its current size; the caller disposes the bitmap.
		/// </summary>
		private Bitmap Picture()
		{
			Bitmap objPicture = new Bitmap(m_objBar.Width, m_objBar.Height);
			m_objBar.DrawToBitmap(objPicture, new Rectangle(Point.Empty, m_objBar.Size));
			return objPicture;
		}

		private List<string> WatchItemOver()
		{
			List<string> arrSeen = new List<string>();
			m_objBar.ItemOver += delegate(object s, ItemOverEventArgs e) { arrSeen.Add(e.ListIndex + "," + e.ItemIndex); };
			return arrSeen;
		}

		[Fact]
		public void ListsAndItemsAreAddedOnceInOrderAndRepaint()
		{
			zalvevikExplorerList objFirst = DesignerList("First", zalvevikExplorerList.enumState.Expanded);
			zalvevikExplorerList objSecond = DesignerList("Second", zalvevikExplorerList.enumState.Collapsed);
			zalvevikExplorerList objThird = new zalvevikExplorerList();
			// objSecond is already in the bar through Controls. The count of 4 below shows that
			// passing it again does not add it twice.
			m_objBar.Lists.AddRange(new zalvevikExplorerList[] { objSecond, objThird });
			// Add creates a list with this title and image index, appends it and also places it in
			// the bar's Controls.
			zalvevikExplorerList objAdded = m_objBar.Lists.Add("Added", 2);
			Assert.Equal(4, m_objBar.Lists.Count);
			Assert.Same(objFirst, m_objBar.Lists[0]);
			Assert.Same(objThird, m_objBar.Lists[2]);
			Assert.Same(objAdded, m_objBar.Lists[3]);
			Assert.True(m_objBar.Controls.Contains(objAdded));
			Assert.Equal(2, objAdded.ImageIndex);

			objFirst.Items.Add("a");
			objFirst.Items.Add(new zalvevikExplorerItem("c"));
			// Inserting at index 1 puts b between a and c, with image 3.
			objFirst.Items.Insert(1, "b", 3);
			Assert.Equal("a b c", objFirst.Items[0].Text + " " + objFirst.Items[1].Text + " " + objFirst.Items[2].Text);
			Assert.Equal(3, objFirst.Items[1].ImageIndex);

			Show();
			int nPaints = 0;
			// The handler is attached only after Show, so it counts only the paints caused by the
			// new item.
			m_objBar.Paint += delegate { nPaints++; };
			objFirst.Items.Add("d", 0);
			UserInput.Pump();
			Assert.True(nPaints > 0);
		}

		[Fact]
		public void ExplorerOutlookAndMultiColumnLayOutAndAnswerClicks()
		{
			zalvevikExplorerList objList = DesignerList("Shapes", zalvevikExplorerList.enumState.Collapsed);
			for (int i = 0; i < 4; i++)
				objList.Items.Add("Item " + i, i);
			Show();
			List<string> arrSeen = WatchItemOver();
			UserInput.Click(m_objBar, 100, 20); // the header, ListMargin 8 and ListHeight 25 down
			Assert.Equal(zalvevikExplorerList.enumState.Expanded, objList.State);
			UserInput.MoveTo(m_objBar, 40, 50);
			UserInput.MoveTo(m_objBar, 140, 50);
			// Three pointer positions give only two entries: list 0 with no item, then item 0 at
			// (140,50).
			Assert.Equal("0,-1 0,0", String.Join(" ", arrSeen.ToArray()));

			// In the multi-column layout with MultiColumns on, items sit side by side, so x=40 and
			// x=130 on the same row hit items 0 and 1.
			m_objBar.ControlType = enumControlType.MultiColumn;
			m_objBar.MultiColumns = true;
			UserInput.MoveTo(m_objBar, 40, 50);
			UserInput.MoveTo(m_objBar, 130, 50); // second cell of the first row
			Assert.Equal("0,0 0,1", arrSeen[arrSeen.Count - 2] + " " + arrSeen[arrSeen.Count - 1]);

			for (int i = 1; i < 4; i++)
				m_objBar.Lists.Add("List " + i);
			m_objBar.ControlType = enumControlType.Outlook;
			m_objBar.FixedBars = 3; // lists 0 and 1 are full bars, 2 and 3 small buttons
			// y=288 is the bottom strip of small buttons, where x=10 hits list 2 and x=35 hits
			// list 3. The point (100,262) falls on list 1's full bar.
			UserInput.MoveTo(m_objBar, 10, 288);
			UserInput.MoveTo(m_objBar, 35, 288);
			UserInput.MoveTo(m_objBar, 100, 262);
			Assert.Equal("2,-1 3,-1 1,-1", String.Join(" ", arrSeen.GetRange(arrSeen.Count - 3, 3).ToArray()));
			// Clicking a small button makes its list the current one.
			UserInput.Click(m_objBar, 35, 288);
			Assert.Equal(3, m_objBar.ListIndex);
		}

		[Fact]
		public void EachControlStyleHasItsOwnLookAndKeepsTheImageLists()
		{
			DesignerList("Items", zalvevikExplorerList.enumState.Expanded).Items.Add("Calendar", 0);
			m_objBar.ListBackColor = Color.Red;
			Show();
			Assert.Equal(Color.Red, m_objBar.ListBackColor); // a preset is applied only when assigned
			ImageList objImages = m_objBar.ItemImages;
			List<string> arrLooks = new List<string>();
			// Each style is assigned in turn, and three pixels are sampled: the header at
			// (100,20), a point near the left edge at (5,150) and a point in the item area at
			// (100,45).
			foreach (enumControlStyle enumStyle in Enum.GetValues(typeof(enumControlStyle)))
			{
				m_objBar.ControlStyle = enumStyle;
				using (Bitmap objPicture = Picture())
					arrLooks.Add(objPicture.GetPixel(100, 20).ToArgb() + "/" + objPicture.GetPixel(5, 150).ToArgb() + "/" + objPicture.GetPixel(100, 45).ToArgb());
				// Changing the style must keep the same ImageList instance.
				Assert.Same(objImages, m_objBar.ItemImages);
			}
			// The samples must form exactly five distinct triples.
			Assert.Equal(5, new HashSet<string>(arrLooks).Count);
		}

		[Fact]
		public void EventsComeOnFirstPaintPointerMovesLeavingDropsAndDrags()
		{
			// The FirstDraw handler both counts and adds an item, so the test checks how often the
			// event fires and that a change made inside it stays.
			int nFirstDraw = 0;
			List<string> arrOrder = new List<string>();
			zalvevikExplorerList objList = DesignerList("Items", zalvevikExplorerList.enumState.Expanded);
			m_objBar.FirstDraw += delegate { nFirstDraw++; objList.Items.Add("Added at first draw"); };
			m_objBar.MouseMove += delegate { arrOrder.Add("move"); };
			m_objBar.ItemOver += delegate(object s, ItemOverEventArgs e) { arrOrder.Add("over " + e.ListIndex + "," + e.ItemIndex); };
			DragOutEventArgs objDrag = null;
			m_objBar.DragOut += delegate(object s, DragOutEventArgs e) { objDrag = e; };
			// Nothing is raised before the form is shown.
			Assert.Equal(0, nFirstDraw);
			Show();
			// Refresh forces another paint; the count staying at 1 shows FirstDraw is not raised
			// again.
			m_objBar.Refresh();
			UserInput.Pump();
			Assert.Equal(1, nFirstDraw);
			Assert.Equal(1, objList.Items.Count);

			UserInput.MoveTo(m_objBar, 100, 50);
			// The bar's own MouseMove comes before ItemOver for the same move.
			Assert.Equal("move", arrOrder[arrOrder.Count - 2]);
			Assert.Equal("over 0,0", arrOrder[arrOrder.Count - 1]);
			UserInput.MoveTo(m_objBar, 230, 50); // off the bar
			Assert.Equal("over -1,-1", arrOrder[arrOrder.Count - 1]);

			// DragEventArgs takes screen coordinates, so the drop point is converted. OnDragDrop
			// is protected, so it is reached by reflection to simulate a drop on the header.
			Point ptDrop = m_objBar.PointToScreen(new Point(100, 20));
			typeof(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(m_objBar,
				new object[] { new DragEventArgs(new DataObject("x"), 0, ptDrop.X, ptDrop.Y, DragDropEffects.Copy, DragDropEffects.Copy) });
			Assert.Equal("over 0,-1", arrOrder[arrOrder.Count - 1]);

			// Pressing on item 0 at (60,50) and moving 40 pixels right and 30 down raises DragOut
			// for that item.
			UserInput.Drag(m_objBar, 60, 50, 100, 80);
			Assert.NotNull(objDrag);
			Assert.Equal(0, objDrag.ListIndex);
			Assert.Equal(0, objDrag.ItemIndex);
		}

		[Fact]
		public void SkinImagesAreDrawnWithTheMaskColourTransparent()
		{
			// The header image is magenta except for a 10x10 blue corner. With MaskColor set to
			// magenta, the magenta parts are not painted.
			Bitmap objHeader = new Bitmap(184, 25);
			using (Graphics g = Graphics.FromImage(objHeader))
			{
				g.Clear(Color.Magenta);
				g.FillRectangle(Brushes.Blue, 0, 0, 10, 10);
			}
			Bitmap objPiece = new Bitmap(150, 20);
			using (Graphics g = Graphics.FromImage(objPiece))
				g.Clear(Color.Green);
			m_objBar.BackColor = Color.White;
			m_objBar.ListHeaderImage = objHeader;
			m_objBar.MaskColor = Color.Magenta;
			DesignerList("Items", zalvevikExplorerList.enumState.Expanded).Items.Add("Game").BackgroundImage = objPiece;
			Show();
			using (Bitmap objPicture = Picture())
			{
				// Blue at (12,12) comes from the image's corner. White at (100,20) is the bar's
				// back colour showing through the masked part. Green at (20,40) is the item's
				// background image.
				Assert.Equal(Color.Blue.ToArgb(), objPicture.GetPixel(12, 12).ToArgb());
				Assert.Equal(Color.White.ToArgb(), objPicture.GetPixel(100, 20).ToArgb());
				Assert.Equal(Color.Green.ToArgb(), objPicture.GetPixel(20, 40).ToArgb());
			}
		}

		[Fact]
		public void ColoursBordersAndSizesFormTheLook()
		{
			// A solid navy border should show on the bar's left edge, at x=0.
			m_objBar.BorderType = Zalvevik.enumBorderType.Solid;
			m_objBar.BorderColor = Color.Navy;
			m_objBar.ListBackColor = Color.Orange;
			// An empty end colour makes the header fill solid orange.
			m_objBar.ListBackColorTo = Color.Empty;
			m_objBar.ItemBackColor = Color.Yellow;
			m_objBar.ListHeight = 30;
			m_objBar.ListMargin = 4;
			DesignerList("Items", zalvevikExplorerList.enumState.Expanded).Items.Add("Calendar");
			Show();
			using (Bitmap objPicture = Picture())
			{
				Assert.Equal(Color.Navy.ToArgb(), objPicture.GetPixel(0, 100).ToArgb());
				Assert.Equal(Color.Orange.ToArgb(), objPicture.GetPixel(100, 32).ToArgb()); // header: 1 + 4 to 35
				// y=38 lies just below the header, which ends at 35, on the item's yellow
				// background.
				Assert.Equal(Color.Yellow.ToArgb(), objPicture.GetPixel(150, 38).ToArgb());
			}

			// A notched header is filled through its region, edge fills too: orange to red.
			m_objBar.ListFillType = Zalvevik.enumFillType.HorizontalEdge;
			m_objBar.ListBackColorTo = Color.Red;
			m_objBar.ListLeftNotch = 3;
			using (Bitmap objPicture = Picture())
			{
				// Orange is 255,165,0. Red at 255 and blue at 0 with green below 165 show that the
				// fill runs towards red rather than staying orange.
				Color clrHeader = objPicture.GetPixel(100, 20);
				Assert.True(clrHeader.R == 255 && clrHeader.G < 165 && clrHeader.B == 0, clrHeader.ToString());
			}
		}
	}
}
