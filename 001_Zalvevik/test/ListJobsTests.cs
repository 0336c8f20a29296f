/*
 * Drives the ExampleForm's list with real pointer and key input, each test on a fresh form shown
 * at the screen origin and disposed afterwards. Row positions come from one measured row height.
 * RowY(n) is the vertical middle of the n-th visible row below ItemsTop, so a row height of 16
 * puts RowY(2) at 50 + 32 + 8 = 90. The list's Change event follows the current node, and Order
 * reads the first cell of each top-level node. Several tests expand Library, whose children
 * Painting, Printing and Conversion come before Demo and Tests.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using Zalvevik.Example;
using Zalvevik.WinControl;

namespace Zalvevik.Tests
{
	/// <summary>
	/// The list control's jobs, tried with the pointer and keys on the example's window.
	/// </summary>
	public class ListJobsTests : IDisposable
	{
		private const int ItemsTop = 50; // the example's title (26) and header (24)
		/// <summary>
		/// Twelve pixels into the 24-pixel header that starts at y=26.
		/// </summary>
		private const int HeaderY = 38;
		private const int CheckX = 407; // middle of the Done column, stretched to the right edge
		private readonly ExampleForm m_objForm = new ExampleForm();
		private readonly int m_nRowHeight;

		public ListJobsTests()
		{
			m_objForm.StartPosition = FormStartPosition.Manual;
			m_objForm.Location = Point.Empty;
			m_objForm.Show();
			UserInput.Pump();
			// LineItemHeight needs a Graphics. The first node's height is used for every row,
			// which RowY relies on.
			using (Graphics g = List.CreateGraphics())
				m_nRowHeight = List.LineItemHeight(g, List.Nodes[0]);
		}

		public void Dispose()
		{
			m_objForm.Dispose();
		}

		private ExampleList List { get { return m_objForm.List; } }

		private int RowY(int nRow)
		{
			return ItemsTop + nRow * m_nRowHeight + m_nRowHeight / 2;
		}

		private string Order()
		{
			string strOrder = "";
			foreach (zalvevikNodeItem objNode in List.Nodes)
				strOrder += objNode[0] + " ";
			return strOrder.Trim();
		}

		[Fact]
		public void NodeExpandsAndCollapsesByPlusBoxDoubleClickAndEnter()
		{
			zalvevikNodeItem objLibrary = List.Nodes[0];
			// x=10 is on Library's plus box, so two clicks expand it and then collapse it.
			UserInput.Click(List, 10, RowY(0));
			Assert.True(objLibrary.IsExpanded);
			UserInput.Click(List, 10, RowY(0));
			Assert.False(objLibrary.IsExpanded);

			// A double click away from the box, at x=100, also expands it.
			UserInput.Click(List, 100, RowY(0), null, 2);
			Assert.True(objLibrary.IsExpanded);

			// Return toggles the current node, which is Library after the clicks above.
			UserInput.Key("Return");
			Assert.False(objLibrary.IsExpanded);
			Assert.Same(List.Nodes[1], objLibrary.Nodes[1].NextVisibleNode()); // hidden Printing: Demo follows

			// Collapsing Conversion, Library's last child, leaves the current node in Demo's branch.
			zalvevikNodeItem objCurrent = null;
			List.Change += delegate(object s, ChangeEventArgs e) { objCurrent = e.Item; };
			// Formats gives Conversion a child and so a box to click. The visible rows then run
			// Library, Painting, Printing, Conversion, Formats, Demo, and Demo's children from row
			// 6 on.
			objLibrary.Nodes[2].Nodes.Add(new zalvevikNodeItem("Formats;5;0"));
			objLibrary.Expand();
			objLibrary.Nodes[2].Expand();
			List.Nodes[1].Expand();
			UserInput.Click(List, 100, RowY(7)); // Installer, under Formats and Demo
			// x=24 is one indent step to the right of Library's box at x=10, because Conversion is
			// a child.
			UserInput.Click(List, 24, RowY(3)); // Conversion's box
			Assert.False(objLibrary.Nodes[2].IsExpanded);
			Assert.Same(List.Nodes[1].Nodes[1], objCurrent);
		}

		[Fact]
		public void HeaderClickSortsByNumberThenReversesAndCanBeCancelled()
		{
			int nAfter = 0;
			bool bCancel = false;
			List.BeforeColumnSort += delegate(object s, BeforeColumnSortEventArgs e) { e.AllowSort = !bCancel; };
			// Each completed sort must report column 1 alone.
			List.AfterColumnSort += delegate(object s, AfterColumnSortEventArgs e) { Assert.Equal(new[] { 1 }, e.Columns); nAfter++; };

			// x=250 lies in the second column's header, since the first column is 220 wide.
			UserInput.Click(List, 250, HeaderY);
			Assert.Equal("Tests Demo Library", Order()); // 35 80 120: by number, not by text
			UserInput.Click(List, 250, HeaderY);
			Assert.Equal("Library Demo Tests", Order());
			Assert.Equal(2, nAfter);
			// Button 3 is the right button, clicked where the pointer already is.
			UserInput.Xdo("click 3"); // another button on the same header does not sort
			Assert.Equal("Library Demo Tests", Order());

			bCancel = true;
			// Setting AllowSort to false cancels the sort, so both the order and the
			// AfterColumnSort count stay the same.
			UserInput.Click(List, 250, HeaderY);
			Assert.Equal("Library Demo Tests", Order());
			Assert.Equal(2, nAfter);
		}

		[Fact]
		public void ClicksAndKeysSelectAndMoveTheCurrentNode()
		{
			zalvevikNodeItem objCurrent = null;
			List.Change += delegate(object s, ChangeEventArgs e) { objCurrent = e.Item; };
			UserInput.Click(List, 10, RowY(0)); // Library expanded: Library, Painting, Printing, Conversion, Demo, Tests
			zalvevikNodeItem[] arrRows = { List.Nodes[0], List.Nodes[0].Nodes[0], List.Nodes[0].Nodes[1], List.Nodes[0].Nodes[2], List.Nodes[1], List.Nodes[2] };

			// A plain click makes Painting current.
			UserInput.Click(List, 100, RowY(1));
			Assert.Same(arrRows[1], objCurrent);
			// Ctrl adds Conversion to the selection and keeps Painting selected.
			UserInput.Click(List, 100, RowY(3), "ctrl");

			Assert.True(arrRows[1].Selected && arrRows[3].Selected && !arrRows[2].Selected);
			// Shift selects from Conversion, the last clicked row, through Tests, and clears the
			// other rows.
			UserInput.Click(List, 100, RowY(5), "shift");
			Assert.False(arrRows[0].Selected || arrRows[1].Selected || arrRows[2].Selected);
			Assert.True(arrRows[3].Selected && arrRows[4].Selected && arrRows[5].Selected);

			UserInput.Click(List, 100, RowY(2));
			UserInput.Key("Down");
			Assert.Same(arrRows[3], objCurrent);
			UserInput.Key("Up");
			Assert.Same(arrRows[2], objCurrent);
			// Next and Prior are Page Down and Page Up; here they jump to the last row and back to
			// the first.
			UserInput.Key("Next");
			Assert.Same(arrRows[5], objCurrent);
			UserInput.Key("Prior");
			Assert.Same(arrRows[0], objCurrent);
			UserInput.Key("ctrl+End");
			Assert.Same(arrRows[5], objCurrent);
			UserInput.Key("ctrl+Home");
			Assert.Same(arrRows[0], objCurrent);

			UserInput.Key("shift+Down");
			UserInput.Key("shift+Up");
			UserInput.Key("shift+Up"); // back at the first row, the anchor stays selected
			Assert.True(arrRows[0].Selected && !arrRows[1].Selected);

			// Line heights are unlocked and Demo's height is locked. Rows 0 to 4 span five row
			// heights, so this point is Demo's last pixel, and the click must still hit Demo.
			List.LockLineHeight = false;
			arrRows[4].LockHeight = true;
			UserInput.Click(List, 100, ItemsTop + 5 * m_nRowHeight - 1); // on Demo's locked bottom edge
			Assert.Same(arrRows[4], objCurrent);
		}

		[Fact]
		public void ListClearedAndFilledAgainShowsItsNewNodesFromTheFirstRow()
		{
			zalvevikNodeItem objCurrent = null;
			List.Change += delegate(object s, ChangeEventArgs e) { objCurrent = e.Item; };
			// After clearing and refilling, row 0 must be the first new node.
			List.Nodes.Clear();
			List.Nodes.AddRange(new[] { new zalvevikNodeItem("New;1;0"), new zalvevikNodeItem("Next;2;0") });
			UserInput.Click(List, 100, RowY(0));
			Assert.Same(List.Nodes[0], objCurrent);

			// Removing the top node moves Next up into row 0.
			List.Nodes.RemoveAt(0); // the top row
			UserInput.Click(List, 100, RowY(0));
			Assert.Equal("Next", objCurrent[0]);
		}

		[Fact]
		public void EnsureVisibleScrollsUpToTheNodeAboveTheTopRowAndTakesAnEmptyList()
		{
			zalvevikNodeItem objLibrary = List.Nodes[0];
			objLibrary.Expand();
			// Printing becomes the top row, which leaves Painting just above the view.
			List.TopNodeItem = objLibrary.Nodes[1];
			List.EnsureVisible(objLibrary.Nodes[0]); // Painting, just above the top row
			Assert.Same(objLibrary.Nodes[0], List.TopNodeItem);

			List.Nodes.Clear();
			// EnsureVisible with null on an empty list must return without throwing.
			List.EnsureVisible(null);
		}

		private Bitmap Picture()
		{
			Bitmap objPicture = new Bitmap(List.Width, List.Height);
			List.DrawToBitmap(objPicture, new Rectangle(Point.Empty, List.Size));
			return objPicture;
		}

		/// <summary>
		/// Returns the first x in [x1, x2) on row y whose pixel is dark, meaning brightness under
		/// 0.5, or -1 when there is none.
		/// </summary>
		private int FirstInkX(int x1, int x2, int y)
		{
			using (Bitmap objPicture = Picture())
				for (int x = x1; x < x2; x++)
					if (objPicture.GetPixel(x, y).GetBrightness() < 0.5)
						return x;
			return -1;
		}

		[Fact]
		public void CellFormatOffsetMovesTheCellTextAndHeadersLineUpInEitherScrollMode()
		{
			// The ink position of Tests' column-1 cell before any cell format is added.
			int nPlain = FirstInkX(222, 310, RowY(2));
			zalvevikCellFormat objFormat = new zalvevikCellFormat();
			objFormat.Column = 1;
			objFormat.ImageAlign = enumAlignment.MiddleLeft;
			// An image-aligned format with a 30-pixel x offset should shift the cell's first dark
			// pixel by 30. The search range is widened to 340 to allow for the shift.
			objFormat.AlignmentOffset = new Point(30, 0);
			List.Nodes[2].CellFormat.Add(objFormat);
			Assert.Equal(nPlain + 30, FirstInkX(222, 340, RowY(2)));

			List.HeaderBorder = enumBorderType.Regular;
			List.SetBorder(enumBorderType.Regular, Color.Black);
			// Header-row pixels are captured in the default horizontal scroll mode. They must
			// match pixel for pixel after switching to scrolling by columns.
			Bitmap objColumnSteps = Picture();
			List.HorzScrollType = enumHorzScrollType.Columns;
			using (Bitmap objPixels = Picture())
				for (int x = 0; x < List.Width; x++)
					Assert.Equal(objPixels.GetPixel(x, HeaderY).ToArgb(), objColumnSteps.GetPixel(x, HeaderY).ToArgb());
			objColumnSteps.Dispose();
		}

		[Fact]
		public void CheckBoxCellTogglesInItsColumn()
		{
			int nColumn = -1;
			List.CheckClick += delegate(object s, CheckEventArgs e) { nColumn = e.Column; };
			zalvevikNodeItem objTests = List.Nodes[2];

			// CheckX on row 2 is Tests' check box. Each click flips the cell between 0 and 1, and
			// CheckClick names column 2.
			UserInput.Click(List, CheckX, RowY(2));
			Assert.Equal("1", objTests[2]);
			Assert.Equal(2, nColumn);
			UserInput.Click(List, CheckX, RowY(2));
			Assert.Equal("0", objTests[2]);

			UserInput.Click(List, CheckX + 40, RowY(2)); // beside the box
			Assert.Equal("0", objTests[2]);
		}

		[Fact]
		public void EventsReportTheColumnUnderThePointerAndHeaderEdgeResizes()
		{
			int nNodeClick = -1, nDoubleClick = -1, nHeaderClick = -1, nOver = -1;
			zalvevikNodeItem objDropped = null;
			List.NodeClick += delegate(object s, NodeClickEventArgs e) { nNodeClick = e.Column; };
			List.NodeDoubleClick += delegate(object s, NodeDoubleClickEventArgs e) { nDoubleClick = e.Column; };
			List.HeaderClick += delegate(object s, ColumnEventArgs e) { nHeaderClick = e.Column; };
			List.ListMouseOver += delegate(object s, ListMouseOverEventArgs e) { nOver = e.Column; };
			List.DropList += delegate(object s, DropListEventArgs e) { objDropped = e.Item; };

			// x=250 falls in column 1 for both the click and the double click, and x=350 on the
			// header is column 2.
			UserInput.Click(List, 250, RowY(2));
			Assert.Equal(1, nNodeClick);
			UserInput.Click(List, 250, RowY(2), null, 2);
			Assert.Equal(1, nDoubleClick);
			UserInput.Click(List, 350, HeaderY);
			Assert.Equal(2, nHeaderClick);
			// After a move from column 0 to x=360, ListMouseOver reports column 2.
			UserInput.MoveTo(List, 100, RowY(1));
			UserInput.MoveTo(List, 360, RowY(1));
			Assert.Equal(2, nOver);

			// Dragging from x=220, the first column's right edge, to x=260 widens that column by
			// 40, to 260.
			UserInput.Drag(List, 220, HeaderY, 260, HeaderY);
			Assert.Equal(260, List.Columns[0].Width);

			// The drop point is converted to screen coordinates for DragEventArgs, and the
			// protected OnDragDrop is invoked by reflection. DropList reports the node under the
			// point, which is Demo on row 1.
			Point ptDrop = List.PointToScreen(new Point(100, RowY(1)));
			typeof(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(List,
				new object[] { new DragEventArgs(new DataObject("text"), 0, ptDrop.X, ptDrop.Y, DragDropEffects.All, DragDropEffects.Copy) });
			Assert.Same(List.Nodes[1], objDropped);
		}
	}
}
