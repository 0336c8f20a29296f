' Checks the demo window's tabs end to end, driving them with real pointer and key input through
' UserInput's helpers. Each test gets its own form, opened the way App opens it, and disposes it
' afterward. Tests on later tabs first select the tab with ShowTab, so the bar is laid out before
' click points are worked out from its ListHeight, ItemFont and ItemHeightOffset. A tooltip counts
' as shown when xdotool finds a visible window with exactly its text as title.
Imports System.IO
Imports Xunit
Imports Zalvevik.WinControl.ExplorerBar

''' <summary>
''' The demo window's jobs, tab by tab, on the window App opens, tried with the pointer and keys.
''' </summary>
Public Class DemoTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a freshly opened
    ''' window, and Dispose closes it again.
    ''' </summary>
    Private ReadOnly demo As Form = OpenAsApp()

    Public Sub Dispose() Implements IDisposable.Dispose
        demo.Dispose()
    End Sub

    Private Function Bar(ByVal name As String) As zalvevikExplorerBar
        Return Find(Of zalvevikExplorerBar)(demo, name)
    End Function

    Private Sub ShowTab(ByVal index As Integer)
        ' Pump after the switch lets layout and painting finish before any coordinates are read
        ' from the bar.
        Find(Of TabControl)(demo, "TabControl1").SelectedIndex = index
        Pump()
    End Sub

    Private Function ToolTipShown(ByVal text As String) As Boolean
        ' The text goes into an anchored regular expression, so characters with regex meaning in
        ' it would change what matches.
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --name ""^" & text & "$""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim found As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Any window id printed means a match, and empty output gives False.
            Return found.Trim().Length > 0
        End Using
    End Function

    <Fact>
    Public Sub IntroBarsShowPanelsSelectListsShowTipsAndCollapse()
        Dim outlook As zalvevikExplorerBar = Bar("ZalvevikExplorerBarIntroOL")
        Assert.Equal(14, outlook.Lists.Count)
        Assert.True(outlook.Lists(4).Visible) ' Notes, ListIndex 4
        Assert.True(Find(Of TreeView)(demo, "TreeView1").Nodes(0).IsExpanded)

        ' From the bottom: the strip of small buttons, above it the six full bars (FixedBars 7).
        Dim stripTop As Integer = outlook.Height - 1 - outlook.ListHeight
        ' The strip fills the last ListHeight pixels above the bottom border, and the full bars
        ' stack above it. With Height 500 and ListHeight 30, stripTop is 469 and y is 469 - 150 +
        ' 15 = 334, the middle of the fifth bar up, which is index 1.
        Click(outlook, 100, stripTop - 5 * outlook.ListHeight + outlook.ListHeight \ 2) ' the Calendar bar
        Assert.Equal(1, outlook.ListIndex)
        Assert.True(outlook.Lists(1).Visible And Not outlook.Lists(4).Visible)
        MoveTo(outlook, 12, stripTop + 10) ' the first strip button: Shortcuts
        ' The second move lands two pixels on, inside the same strip button, so the pointer has
        ' moved over it before the tip is looked for.
        MoveTo(outlook, 14, stripTop + 12)
        Assert.True(ToolTipShown("Shortcuts"))

        Dim explorer As zalvevikExplorerBar = Bar("ZalvevikExplorerBarIntroCP")
        ' Rows are the item font's height, but at least 16, plus the offset.
        Dim rowHeight As Integer = Math.Max(explorer.ItemFont.Height, 16) + explorer.ItemHeightOffset
        ' Sums fixed margins, the first list's header and its one row, and ends inside the second
        ' list's header. With font height 13 and offset 4, the row is 20 and y is 87.
        Dim seeAlsoY As Integer = 14 + 25 + rowHeight + 8 + 14 + 12
        Click(explorer, 100, seeAlsoY)
        Assert.Equal(zalvevikExplorerList.enumState.Collapsed, explorer.Lists(1).State)
        ' A second click on the same header toggles the list back.
        Click(explorer, 100, seeAlsoY)
        Assert.Equal(zalvevikExplorerList.enumState.Expanded, explorer.Lists(1).State)
    End Sub

    <Fact>
    Public Sub StylesBarGetsItsListsAndEachButtonSwitchesTheLook()
        ShowTab(1)
        Dim styles As zalvevikExplorerBar = Bar("ZalvevikExplorerBarStyles")
        Assert.Equal(3, styles.Lists.Count)
        Assert.Equal(12, styles.Lists(0).Items.Count + styles.Lists(1).Items.Count + styles.Lists(2).Items.Count)
        Assert.Equal(enumControlStyle.Blue, styles.ControlStyle)

        Dim looks As New List(Of String)
        ' Sidebar is picked twice, so the last entry shows whether choosing a look again gives the
        ' same result.
        For Each pick As String In New String() {"optExpOlive", "optExplTool", "optExplNav", "optExpSidebar", "optExpBlue", "optExpSidebar"}
            ClickCentre(Find(Of RadioButton)(demo, pick))
            Using picture As New Bitmap(styles.Width, styles.Height)
                styles.DrawToBitmap(picture, New Rectangle(Point.Empty, styles.Size))
                ' Each entry holds the style name, the list height and two sampled pixels, so any
                ' change of look changes the string.
                looks.Add(styles.ControlStyle.ToString() & " " & styles.ListHeight & " " & picture.GetPixel(90, 25).ToArgb() & " " & picture.GetPixel(5, 300).ToArgb())
            End Using
        Next
        Assert.Equal("Olive Toolbox Navigation Sidebar Blue", String.Join(" ", looks.Take(5).Select(Function(l) l.Split(" "c)(0))))
        Assert.Equal(5, looks.Take(5).Distinct().Count())
        Assert.Equal(looks(3), looks(5)) ' Sidebar looks the same, list height too, when chosen again
    End Sub

    <Fact>
    Public Sub FramesHoldWorkingControlsAndExpand()
        ShowTab(2)
        Dim frames As zalvevikExplorerBar = Bar("ZalvevikExplorerBarFrames")
        Dim textBox As TextBox = Find(Of TextBox)(demo, "TextBox1")
        ' Cleared so that only the typed keys decide the content.
        textBox.Text = ""
        ClickCentre(textBox)
        Xdo("type abc")
        Assert.Equal("abc", textBox.Text)

        ' 264 lies just below the 210-pixel Search frame and its margins.
        Click(frames, 100, 264) ' the Options header, under the 210-pixel Search frame
        Assert.Equal(zalvevikExplorerList.enumState.Expanded, frames.Lists(1).State)
        Dim checkBox As CheckBox = Find(Of CheckBox)(demo, "CheckBox1")
        Dim wasChecked As Boolean = checkBox.Checked
        ClickCentre(checkBox)
        Assert.NotEqual(wasChecked, checkBox.Checked)
    End Sub

    <Fact>
    Public Sub DraggedItemsGoIntoTheListBoxAndTheToolboxItemIntoTheBar()
        ShowTab(3)
        Dim bar As zalvevikExplorerBar = Me.Bar("ZalvevikExplorerBarMCDO")
        Dim listBox As ListBox = Find(Of ListBox)(demo, "ListBox1")
        Dim picture As PictureBox = Find(Of PictureBox)(demo, "PictureBoxDragMe")
        Click(bar, 100, 21) ' expands Flowchart Shapes
        DragTo(bar, 49, 55, listBox, 40, 40) ' Process
        Assert.Contains("Process Object", listBox.Items.Cast(Of String)())

        DragTo(picture, 32, 32, bar, 121, 55) ' onto Decision
        ' The dropped item goes in before Decision, which moves to index 2.
        Assert.Equal("Component Toolbox", bar.Lists(0).Items(1).Text)
        Assert.Equal("Decision", bar.Lists(0).Items(2).Text)

        ' A cell is the 32-pixel image, a 4-pixel gap, two lines of text and the offset.
        Dim cellHeight As Integer = 32 + 4 + 2 * bar.ItemFont.Height + bar.ItemHeightOffset
        ' Top 33, margin 8, the first list's three cells, then 8 and 12 more land inside the
        ' second header.
        DragTo(picture, 32, 32, bar, 100, 33 + 8 + 3 * cellHeight + 8 + 12) ' onto the Database Items header
        Assert.Equal(4, bar.Lists(1).Items.Count)
        Assert.Equal("Component Toolbox", bar.Lists(1).Items(3).Text)
        ' 360 is below every list, so the count stays 4.
        DragTo(picture, 32, 32, bar, 100, 360) ' below the lists: nothing is added
        Assert.Equal(4, bar.Lists(1).Items.Count)
    End Sub

    <Fact>
    Public Sub SkinnedBarDrawsItsHeaderAndItemImages()
        ' Solid red and lime images make the pixel checks independent of any other drawing.
        Dim header As New Bitmap(160, 20)
        Using g As Graphics = Graphics.FromImage(header)
            g.Clear(Color.Red)
        End Using
        Dim piece As New Bitmap(160, 20)
        Using g As Graphics = Graphics.FromImage(piece)
            g.Clear(Color.Lime)
        End Using
        Find(Of PictureBox)(demo, "picTop").Image = header
        Find(Of PictureBox)(demo, "picPiece1").Image = piece
        ShowTab(4)
        Dim skinned As zalvevikExplorerBar = Bar("ZalvevikExplorerBarMasking")
        Assert.Equal("Items Options Rules", String.Join(" ", skinned.Lists.Cast(Of zalvevikExplorerList)().Select(Function(l) l.Title)))
        Assert.Equal(4, skinned.Lists(0).Items.Count)
        Using shot As New Bitmap(skinned.Width, skinned.Height)
            skinned.DrawToBitmap(shot, New Rectangle(Point.Empty, skinned.Size))
            Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(14, 14).ToArgb()) ' header image at ListMargin 10
            Dim item As Color = shot.GetPixel(30, 45) ' Game Play's piece, drawn at half strength
            ' The piece is drawn at half strength, so the pixel is only required to be mostly
            ' green.
            Assert.True(item.G > item.R AndAlso item.G > item.B, item.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub AppOpensTheDemoWhichFeaturesAndCloseServe()
        Assert.IsType(Of fendaRex._0.Form1)(demo)
        ' Mono's shell start looks an address up on PATH as a program name, so a recorder at that
        ' name shows what Process.Start was handed.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Each path segment is a segment of the features address, so a PATH lookup of that address
        ' finds this script.
        Dim recorder As String = Path.Combine(folder, "http:", "www.controls-vendor.example", "product.asp")
        Directory.CreateDirectory(Path.GetDirectoryName(recorder))
        File.WriteAllText(recorder, "#!/bin/sh" & vbLf & "touch """ & folder & "/opened""" & vbLf)
        Process.Start("chmod", "+x """ & recorder & """").WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Try
            ClickCentre(Find(Of Button)(demo, "btnFeatures"))
            ' The wait gives the started script time to create the marker file.
            Threading.Thread.Sleep(500)
            Assert.True(File.Exists(Path.Combine(folder, "opened")))
        Finally
            ' PATH is restored and the folder removed even when the assertion fails.
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Directory.Delete(folder, True)
        End Try

        ClickCentre(Find(Of Button)(demo, "btnClose"))
        Assert.False(demo.Visible)
    End Sub

End Class
