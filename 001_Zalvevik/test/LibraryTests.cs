/*
 * Tests the list library without pointer input. It covers XML round trips of columns, cell formats
 * and nodes on the ExampleForm's list, property-change events, a printed page rendered into a
 * bitmap, time-span parsing, the licence provider and multi-column sorting. A node's text holds
 * its cells separated by semicolons, and objNode[0] reads the first cell. Each test that needs the
 * example list builds its own ExampleForm and disposes it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Xml;
using Xunit;
using Zalvevik.Conversion;
using Zalvevik.Example;
using Zalvevik.Printing;
using Zalvevik.WinControl;

namespace Zalvevik.Tests
{
	public class LibraryTests
	{
		/// <summary>
		/// Loads the whole file and returns every element with the given tag, in document order.
		/// </summary>
		private static XmlNodeList Read(string strFile, string strElement)
		{
			XmlDocument objDocument = new XmlDocument();
			objDocument.Load(strFile);
			return objDocument.GetElementsByTagName(strElement);
		}

		[Fact]
		public void ColumnsNodesAndCellFormatsReadBackFromTheirXmlFiles()
		{
			using (ExampleForm objForm = new ExampleForm())
			{
				ZalvevikListControl objList = objForm.List;
				objList.Columns[2].Format.CheckAlign = enumAlignment.MiddleCenter;
				objList.Columns[1].Format.ForeColor = Color.Red;
				// Text with <, &, > and a non-ASCII letter checks that writing escapes it and
				// reading restores it exactly.
				objList.Columns[0].Text = "Name é < & >";
				objList.Nodes[0].Subject = "R&D <1>";
				// The child's text, semicolons included, must read back unchanged.
				objList.Nodes[0].Nodes[1].Text = "Print < & >;25;0";
				zalvevikCellFormat objFormat = new zalvevikCellFormat();
				objFormat.Column = 1;
				objFormat.TextAlign = enumAlignment.MiddleCenter;
				objFormat.FillType = enumFillType.Horizontal;
				objFormat.BackColor = Color.Yellow;
				objList.Nodes[0].CellFormat.Add(objFormat);
				// GetTempFileName creates two empty files, which WriteXMLFile then fills.
				string strColumns = Path.GetTempFileName(), strFormats = Path.GetTempFileName();
				objList.Columns.WriteXMLFile(strColumns);
				objList.Nodes[0].CellFormat.WriteXMLFile(strFormats);

				XmlNodeList arrColumns = Read(strColumns, "COLUMNITEM");
				Assert.Equal(3, arrColumns.Count);
				// Each column is rebuilt from the child nodes of its COLUMNITEM element.
				zalvevikColumnItem objName = new zalvevikColumnItem(arrColumns[0].ChildNodes);
				zalvevikColumnItem objSize = new zalvevikColumnItem(arrColumns[1].ChildNodes);
				zalvevikColumnItem objDone = new zalvevikColumnItem(arrColumns[2].ChildNodes);
				Assert.Equal("Name é < & >", objName.Text);
				// Width is not set in this test; 220 is the example's width for the first column,
				// read back from the file.
				Assert.Equal(220, objName.Width);
				Assert.True(objName.Sortable);
				Assert.Equal(enumDataType.Integer, objSize.DataType);
				Assert.Equal(Color.Red.ToArgb(), objSize.Format.ForeColor.ToArgb());
				Assert.Equal(enumDataType.Boolean, objDone.DataType);
				Assert.Equal(enumCheckBox.Standard, objDone.Format.CheckBox);
				Assert.Equal(enumAlignment.MiddleCenter, objDone.Format.CheckAlign);

				zalvevikCellFormat objRead = new zalvevikCellFormat(Read(strFormats, "CELLFORMAT")[0].ChildNodes);
				Assert.Equal(1, objRead.Column);
				Assert.Equal(enumAlignment.MiddleCenter, objRead.TextAlign);
				Assert.Equal(enumFillType.Horizontal, objRead.FillType);
				Assert.Equal(Color.Yellow.ToArgb(), objRead.BackColor.ToArgb());

				XmlDocument objNodes = new XmlDocument();
				// XMLString serializes the node together with its children. The document element's
				// children rebuild it, and the rebuilt children get it back as Parent.
				objNodes.LoadXml(objList.Nodes[0].XMLString);
				zalvevikNodeItem objLibrary = new zalvevikNodeItem(objNodes.DocumentElement.ChildNodes);
				Assert.Equal("Library;120;1", objLibrary.Text);
				Assert.Equal("R&D <1>", objLibrary.Subject);
				Assert.Equal(3, objLibrary.Nodes.Count);
				Assert.Equal("Print < & >;25;0", objLibrary.Nodes[1].Text);
				Assert.Same(objLibrary, objLibrary.Nodes[1].Parent);
				// The cell format added for column 1 must come back with the node, where
				// GetCellFormat finds it.
				Assert.Equal(enumAlignment.MiddleCenter, objLibrary.GetCellFormat(1).TextAlign);
				File.Delete(strColumns);
				File.Delete(strFormats);
			}
		}

		[Fact]
		public void ForeColorChangesAreReportedAsForeColor()
		{
			zalvevikColumnItem objColumn = new zalvevikColumnItem("Name");
			// Both values start at something other than ForeColor, so only a raised event can make
			// the asserts pass.
			zalvevikColumnItem.Property enumColumnProperty = zalvevikColumnItem.Property.Width;
			zalvevikColumnFormat.Property enumFormatProperty = zalvevikColumnFormat.Property.Font;
			objColumn.PropertyChanged += delegate(zalvevikColumnItem item, zalvevikColumnItem.Property prop) { enumColumnProperty = prop; };
			objColumn.Format.PropertyChanged += delegate(zalvevikColumnFormat item, zalvevikColumnFormat.Property prop) { enumFormatProperty = prop; };
			objColumn.ForeColor = Color.Blue;
			objColumn.Format.ForeColor = Color.Blue;
			Assert.Equal(zalvevikColumnItem.Property.ForeColor, enumColumnProperty);
			Assert.Equal(zalvevikColumnFormat.Property.ForeColor, enumFormatProperty);
		}

		[Fact]
		public void PrintedPageHoldsTheListInsideTheDataArea()
		{
			using (ExampleForm objForm = new ExampleForm())
			using (Bitmap objPage = new Bitmap(850, 1100))
			using (Graphics g = Graphics.FromImage(objPage))
			{
				g.Clear(Color.White);
				// Margins follow the print unit; the band offsets are logical units and stay.
				objForm.Document.PrintTitleOffset = 20;
				// The top margin reads 25.4 afterwards, which is one inch at 25.4 mm per inch.
				zalvevikPrintDocument.ChangePrintUnit(objForm.Document, enumPrintUnit.Inch, enumPrintUnit.Mm);
				objForm.Document.PrintUnit = enumPrintUnit.Mm;
				Assert.Equal(25.4, objForm.Document.PrintMarginTop, 6);
				Assert.Equal(20, objForm.Document.PrintTitleOffset);
				Rectangle rcPage = new Rectangle(0, 0, 850, 1100);
				// Both the page bounds and the margin bounds are the full 850x1100 bitmap, and
				// PrintPage is called directly with the bitmap's Graphics.
				PrintPageEventArgs e = new PrintPageEventArgs(g, rcPage, rcPage, new PageSettings());
				objForm.PrintPage(objForm.Document, e);
				objForm.Document.ResetPrintArea();
				Rectangle rcTitle = objForm.Document.GetTitleRect(e);
				Rectangle rcFooter = objForm.Document.GetFooterRect(e);
				Rectangle rcData = objForm.Document.GetDataRect(e);

				// Ink between title and footer lies inside the data area, and the list's title
				// band, header and three rows are there.
				Rectangle rcInk = Rectangle.Empty;
				// Grows a bounding box around every non-white pixel between the title's bottom and
				// the footer's top. Rectangle.Empty marks that no ink has been found yet. The
				// first pixel seeds the box because a union with the empty rectangle at the origin
				// would stretch the box to (0,0).
				for (int y = rcTitle.Bottom; y < rcFooter.Top; y++)
					for (int x = 0; x < objPage.Width; x++)
						if (objPage.GetPixel(x, y).ToArgb() != Color.White.ToArgb())
							rcInk = rcInk.IsEmpty ? new Rectangle(x, y, 1, 1) : Rectangle.Union(rcInk, new Rectangle(x, y, 1, 1));
				Assert.True(rcData.Contains(rcInk), rcInk + " outside " + rcData);
				Assert.Equal(rcData.Top, rcInk.Top);
				// The ink must be taller than the title band, the header and three 15-pixel rows
				// together.
				Assert.True(rcInk.Height > objForm.List.TitleHeight + objForm.List.HeaderHeight + 3 * 15);
			}
		}

		[Fact]
		public void TimeSpanTextReadsHoursMinutesAndSecondsOrMinutesAlone()
		{
			// Hours, minutes and seconds are separated by colons; with nothing before the colon,
			// the value is read as minutes.
			Assert.Equal(new TimeSpan(1, 30, 15), zalvevikConvert.StringToTimeSpan("1:30:15"));
			Assert.Equal(TimeSpan.FromMinutes(30), zalvevikConvert.StringToTimeSpan(":30"));
		}

		[Fact]
		public void LicenceWithoutAKeyIsTheDemoLicence()
		{
			// The call passes no instance and asks for no exceptions. The key is the type's full
			// name followed by ",demo".
			License objLicence = new zalvevikLicenseProvider().GetLicense(LicenseManager.CurrentContext, typeof(ZalvevikListControl), null, false);
			Assert.Equal("Zalvevik.WinControl.ZalvevikListControl,demo", objLicence.LicenseKey);
		}

		[Fact]
		public void SortComparesCellsByColumnTypeKeepsTiesAndSortsChildren()
		{
			using (ExampleForm objForm = new ExampleForm())
			{
				ZalvevikListControl objList = objForm.List;
				// A fourth column, Due, typed as dates, gives each node a fourth cell.
				objList.Columns.Add(new zalvevikColumnItem("Due"));
				objList.Columns[3].DataType = enumDataType.DateTime;
				objList.Nodes.Clear();
				// The cells are name, number, check and date. Going by the expected orders below,
				// the check texts TRUE and T count as checked, and 0 and F as unchecked.
				foreach (string strText in new[] { "b;10;TRUE;2020-01-05", "A;9;0;2019-12-31", "c;10;F;2021-03-01", "a;100;T;2020-06-01" })
					objList.Nodes.Add(new zalvevikNodeItem(strText));
				objList.Nodes[0].Nodes.Add(new zalvevikNodeItem("z;2"));
				objList.Nodes[0].Nodes.Add(new zalvevikNodeItem("y;1"));

				// The numbers compare as numbers, so 100 comes after 10 instead of before 9 as in
				// text order. The third argument true also sorts children, so b's children z (2)
				// and y (1) become y z.
				objList.Nodes.Sort(new[] { 1 }, true, true);
				Assert.Equal("A b c a", Names(objList.Nodes)); // 9 10 10 100, equal numbers keep their order
				Assert.Equal("y z", Names(objList.Nodes[1].Nodes));
				objList.Nodes.Sort(new[] { 2, 0 }, true, false);
				Assert.Equal("A c a b", Names(objList.Nodes)); // unchecked first, then by name ignoring case
				// Descending by date: 2021-03-01, 2020-06-01, 2020-01-05, 2019-12-31.
				objList.Nodes.Sort(new[] { 3 }, false, false);
				Assert.Equal("c a b A", Names(objList.Nodes));
			}
		}

		/// <summary>
		/// Joins the first cell of each node with single spaces.
		/// </summary>
		private static string Names(NodeItemCollection arrNodes)
		{
			string strNames = "";
			foreach (zalvevikNodeItem objNode in arrNodes)
				strNames += objNode[0] + " ";
			return strNames.Trim();
		}
	}
}
