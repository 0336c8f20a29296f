Imports Zalvevik.WinControl.ExplorerBar

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ZalvevikExplorerBarIntroOL As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolTipOL As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Acts as a drag source for an item that does not belong to any list; see its MouseDown
    ''' handler.
    ''' </summary>
    Friend WithEvents PictureBoxDragMe As System.Windows.Forms.PictureBox

    'Items in an intro style outlook explorer bar
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikExplorerList9 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList13 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList14 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList15 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList16 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList17 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList18 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList

    ''' <summary>
    ''' MouseMove writes this and the intro bar's ItemOver reads it, so a tip appears at the
    ''' pointer's last horizontal position; it is (0,0) until the first move.
    ''' </summary>
    Private tipAt As Point    'Holds flyover tip position
    ''' <summary>
    ''' Set only by a drop of an item whose CtrlID is 1, and cleared by FirstDraw and by ItemOver
    ''' once it has added the item; while True, the next ItemOver event on the drag/drop bar adds a
    ''' Component Toolbox item.
    ''' </summary>
    Private itemDropped As Boolean

#Region "Load individual controls"
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnFeatures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeatures.Click
        ' Passing a web address to Process.Start has the shell open it in the default browser; the
        ' call returns without waiting for the browser.
        Process.Start("http://www.controls-vendor.example/product.asp")
    End Sub

#Region "Intro Outlook Bar Control"


    Private Sub ZalvevikExplorerBarIntroOL_FirstDraw(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.FirstDrawEventArgs) Handles ZalvevikExplorerBarIntroOL.FirstDraw
        'Expand the treeview (no need to use individual controls)
        Me.TreeView1.ExpandAll()
    End Sub

    ''' <summary>
    ''' The old tip is hidden on every ItemOver event, so moving onto a list without a tip, or off
    ''' the lists, leaves nothing showing.
    ''' </summary>
    Private Sub ZalvevikExplorerBarIntroOL_ItemOver(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.ItemOverEventArgs) Handles ZalvevikExplorerBarIntroOL.ItemOver
        'Hide any current tool tip
        ToolTipOL.Hide(ZalvevikExplorerBarIntroOL)
        'Only display flyovers for the SIX list that are on the control at initialisation,
        'using the last list as the marker for where the others start.
        'NOTE: this different approach is necessary because of the limitations of the TreeView control
        If e.ListIndex > -1 AndAlso e.ListIndex > ZalvevikExplorerBarIntroOL.FixedBars - 2 Then
            'Display the list name as the flyover
            ToolTipOL.Show(ZalvevikExplorerBarIntroOL.Lists(e.ListIndex).Title, ZalvevikExplorerBarIntroOL, tipAt)
        End If
    End Sub

    Private Sub ZalvevikExplorerBarIntroOL_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZalvevikExplorerBarIntroOL.MouseMove
        'Set the position for the flyover
        tipAt.X = e.X + 10
        tipAt.Y = 450
    End Sub
#End Region
#Region "zalvevikExplorerBar control Styles Page"

    ''' <summary>
    ''' Builds three lists with their items when the bar first draws, then checks optExpBlue so that
    ''' its handler attaches the Blue style and image lists; if optExpBlue is already checked,
    ''' CheckedChanged does not fire and the style set at design time stays.
    ''' </summary>
    Private Sub ZalvevikExplorerBarStyles_FirstDraw(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.FirstDrawEventArgs) Handles ZalvevikExplorerBarStyles.FirstDraw
        Dim Lst As zalvevikExplorerList
        Dim Item As zalvevikExplorerItem

        'Add one static list with items
        Lst = Me.ZalvevikExplorerBarStyles.Lists.Add("Items", 0)
        ' Only this first list starts expanded; the other two are added collapsed.
        Lst.State = zalvevikExplorerList.enumState.Expanded
        'Use index of small image for each list (no need to reference image in list instance)
        Lst.ImageSmallIndex = 0
        'Add items to the list
        Item = Lst.Items.Add("Calendar", 0)
        ' Item image indexes run on from 0 to 11 across all three lists and resolve against
        ' whichever image list ItemImages holds, so imgItemsSmall and imgItemsLarge must share one
        ' index order.
        Item = Lst.Items.Add("Contacts", 1)
        Item = Lst.Items.Add("Mail", 2)
        Item = Lst.Items.Add("Tasks", 3)
        Item = Lst.Items.Add("Items", 4)
        'Add a SECOND static list with items
        Lst = Me.ZalvevikExplorerBarStyles.Lists.Add("Toolbox", 1)
        Lst.State = zalvevikExplorerList.enumState.Collapsed
        Lst.ImageSmallIndex = 1
        Item = Lst.Items.Add("Button", 5)
        Item = Lst.Items.Add("CheckBox", 6)
        Item = Lst.Items.Add("CheckBoxList", 7)
        Item = Lst.Items.Add("ComboBox", 8)
        Item = Lst.Items.Add("DateTimePicker", 9)
        'Add a THIRD static list with items
        Lst = Me.ZalvevikExplorerBarStyles.Lists.Add("System", 2)
        Lst.State = zalvevikExplorerList.enumState.Collapsed
        Lst.ImageSmallIndex = 2
        Item = Lst.Items.Add("Display Options", 10)
        Item = Lst.Items.Add("Windows Update", 11)
        'Animate the scrollbar for items
        Me.ZalvevikExplorerBarStyles.SmoothScroll = True
        'Set the control style
        Me.optExpBlue.Checked = True
    End Sub

    ''' <summary>
    ''' Each style handler sets ControlStyle and then reattaches matching item and list image lists,
    ''' because the Navigation and Sidebar handlers swap in large item images that the other styles
    ''' would otherwise keep.
    ''' </summary>
    Private Sub optExpBlue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpBlue.CheckedChanged
        Me.ZalvevikExplorerBarStyles.ControlStyle = Zalvevik.WinControl.ExplorerBar.enumControlStyle.Blue
        'Make sure correct imagelists attached for style
        Me.ZalvevikExplorerBarStyles.ItemImages = Me.imgItemsSmall
        Me.ZalvevikExplorerBarStyles.ListImages = Me.imgListLarge
        'Note: re-draw not required to change style
    End Sub

    Private Sub optExpOlive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpOlive.CheckedChanged
        Me.ZalvevikExplorerBarStyles.ControlStyle = Zalvevik.WinControl.ExplorerBar.enumControlStyle.Olive
        'Make sure correct imagelists attached for style
        Me.ZalvevikExplorerBarStyles.ItemImages = Me.imgItemsSmall
        Me.ZalvevikExplorerBarStyles.ListImages = Me.imgListLarge
        'Note: re-draw not required to change style
    End Sub

    Private Sub optExplTool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExplTool.CheckedChanged
        Me.ZalvevikExplorerBarStyles.ControlStyle = Zalvevik.WinControl.ExplorerBar.enumControlStyle.Toolbox
        'Make sure correct imagelists attached for style
        Me.ZalvevikExplorerBarStyles.ItemImages = Me.imgItemsSmall
        ' The Toolbox style gets the empty image list, so list headers show no list images in this
        ' style.
        Me.ZalvevikExplorerBarStyles.ListImages = Me.imgEmpty
        'Note: re-draw not required to change style
    End Sub

    ''' <summary>
    ''' Besides the style, this sets ListSmallImages and selects the first list with ListIndex 0.
    ''' </summary>
    Private Sub optExplNav_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExplNav.CheckedChanged
        Me.ZalvevikExplorerBarStyles.ControlStyle = Zalvevik.WinControl.ExplorerBar.enumControlStyle.Navigation
        'Make sure correct imagelists attached for style
        Me.ZalvevikExplorerBarStyles.ItemImages = Me.imgItemsLarge
        Me.ZalvevikExplorerBarStyles.ListImages = Me.imgListSmall
        Me.ZalvevikExplorerBarStyles.ListSmallImages = Me.imgListSmall
        Me.ZalvevikExplorerBarStyles.ListIndex = 0
        'Note: re-draw not required to force the change in style
    End Sub

    Private Sub optExpSidebar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpSidebar.CheckedChanged
        Me.ZalvevikExplorerBarStyles.ControlStyle = Zalvevik.WinControl.ExplorerBar.enumControlStyle.Sidebar
        'Make sure correct imagelists attached for style
        Me.ZalvevikExplorerBarStyles.ItemImages = Me.imgItemsLarge
        Me.ZalvevikExplorerBarStyles.ListImages = Me.imgListSmall
        Me.ZalvevikExplorerBarStyles.ListIndex = 0
        Me.ZalvevikExplorerBarStyles.ListHeight = Me.ZalvevikExplorerBarStyles.ListHeight + 2
        'Note: re-draw not required to force the change in style
    End Sub

#End Region
#Region "Drag/Drop Example"
    ''' <summary>
    ''' Lists.Add is called here with only a title, and the item image indexes run from 0 to 9
    ''' across both lists.
    ''' </summary>
    Private Sub ZalvevikExplorerBarMCDO_FirstDraw(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.FirstDrawEventArgs) Handles ZalvevikExplorerBarMCDO.FirstDraw
        'A list with 7 items
        With Me.ZalvevikExplorerBarMCDO.Lists.Add("Flowchart Shapes")
            .Items.Add("Process", 0)
            .Items.Add("Decision", 1)
            .Items.Add("Document", 2)
            .Items.Add("Data", 3)
            .Items.Add("Predefined Process", 4)
            .Items.Add("Stored Data", 5)
            .Items.Add("Entity", 6)
        End With
        'A list with 3 items
        With Me.ZalvevikExplorerBarMCDO.Lists.Add("Database Items")
            .Items.Add("Data Entity", 7)
            .Items.Add("Database", 8)
            .Items.Add("Value", 9)
        End With
        ' Clears any drop left pending, so no Component Toolbox item is added until a real drop
        ' occurs.
        Me.itemDropped = False
    End Sub
    ''' <summary>
    ''' The event gives the list and item indexes of the item being dragged; the zalvevikExplorerItem
    ''' object itself goes into the drag data, so any target can read its properties, and only Copy
    ''' is offered.
    ''' </summary>
    Private Sub ZalvevikExplorerBarMCDO_DragOut(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.DragOutEventArgs) Handles ZalvevikExplorerBarMCDO.DragOut
        'Retrieve the item for the list/item to be dragged out
        Dim srcItem As zalvevikExplorerItem = Me.ZalvevikExplorerBarMCDO.Lists(e.ListIndex).Items(e.ItemIndex)
        'Start the drag drop using the zalvevikExplorerItem instance as the source of the DATA
        Me.ZalvevikExplorerBarMCDO.DoDragDrop(srcItem, DragDropEffects.Copy)
    End Sub
#End Region
#Region "Listbox control - to demo drop of zalvevikExplorerItem"
    ''' <summary>
    ''' Accepts any zalvevikExplorerItem, whether dragged out of the bar or from PictureBoxDragMe, and
    ''' tints the list box while such a drag is over it.
    ''' </summary>
    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        If e.Data.GetDataPresent(GetType(zalvevikExplorerItem)) Then
            e.Effect = DragDropEffects.Copy
            Me.ListBox1.BackColor = SystemColors.Info
        Else
            ' Any other data is refused, so DragDrop does not run for it and the colour is left
            ' unchanged.
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        If e.Data.GetDataPresent(GetType(zalvevikExplorerItem)) Then
            Dim itm As zalvevikExplorerItem = CType(e.Data.GetData(GetType(zalvevikExplorerItem)), zalvevikExplorerItem)
            ' The dropped item's text plus " Object" is added, so dragging Process adds "Process
            ' Object"; duplicates are allowed.
            Me.ListBox1.Items.Add(itm.Text & " Object")
        End If
        ' The colour is reset here as well as in DragLeave, because after a drop the tint would
        ' otherwise remain.
        Me.ListBox1.BackColor = SystemColors.Window
    End Sub

    Private Sub ListBox1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DragLeave
        Me.ListBox1.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' The item is created on every mouse press, but a drag starts only for the left button; other
    ''' buttons just discard the item.
    ''' </summary>
    Private Sub PictureBoxDragMe_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBoxDragMe.MouseDown
        'If the user clicks the DIV toolbox icon (in position 10) then create a dragOUT process
        'An item with a defined ID (1) that will not be displayed on a list
        Dim sourceItem As New zalvevikExplorerItem("Component Toolbox")
        'An icon for the item
        sourceItem.ImageIndex = 10
        ' CtrlID 1 marks this item, since the bar's DragDrop handler reacts only to CtrlID 1.
        sourceItem.CtrlID = 1
        If e.Button = MouseButtons.Left Then Me.PictureBoxDragMe.DoDragDrop(sourceItem, DragDropEffects.Copy)
    End Sub

    ''' <summary>
    ''' Uses the same test as the list box, so the bar accepts both its own items and the one from
    ''' PictureBoxDragMe.
    ''' </summary>
    Private Sub ZalvevikExplorerBarMCDO_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ZalvevikExplorerBarMCDO.DragEnter
        If e.Data.GetDataPresent(GetType(zalvevikExplorerItem)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ZalvevikExplorerBarMCDO_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ZalvevikExplorerBarMCDO.DragDrop
        ' The string is the full type name of zalvevikExplorerItem, which is the format under which a
        ' data object stores an object, so it matches the GetType check in DragEnter; renaming the
        ' type or its namespace would make this test fail.
        If e.Data.GetDataPresent("Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem") Then
            Dim itm As zalvevikExplorerItem = CType(e.Data.GetData("Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem"), zalvevikExplorerItem)
            ' The drop inserts nothing here; it only sets the flag, and ItemOver adds the item
            ' later.
            If itm.CtrlID = 1 Then Me.itemDropped = True
        End If
    End Sub

    ''' <summary>
    ''' The first ItemOver event over a list after a flagged drop adds exactly one Component Toolbox item with
    ''' image 10, using the list the pointer is over, then clears the flag so that later hovering
    ''' adds nothing.
    ''' </summary>
    Private Sub ZalvevikExplorerBarMCDO_ItemOver(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.ItemOverEventArgs) Handles ZalvevikExplorerBarMCDO.ItemOver
        If Me.itemDropped AndAlso e.ListIndex > -1 Then
            If e.ItemIndex > -1 Then
                ' When the pointer is over an item, the new item goes in at that index, so
                ' dropping onto Decision (index 1) puts the new item before it.
                Me.ZalvevikExplorerBarMCDO.Lists(e.ListIndex).Items.Insert(e.ItemIndex, "Component Toolbox", 10)
                Me.itemDropped = False
            Else
                ' Over a list but not over an item (ItemIndex -1), the item is appended to the end
                ' of that list.
                Me.ZalvevikExplorerBarMCDO.Lists(e.ListIndex).Items.Add("Component Toolbox", 10)
                Me.itemDropped = False
            End If
        End If
    End Sub
#End Region
#Region "Masking zalvevikExplorerBar and zalvevikExplorerList Example CODE"
    ''' <summary>
    ''' Sets every appearance property in code before adding lists, then adds three lists whose
    ''' items take their background images from the picPiece boxes.
    ''' </summary>
    Private Sub ZalvevikExplorerBarMasking_FirstDraw(ByVal sender As System.Object, ByVal e As Zalvevik.WinControl.ExplorerBar.FirstDrawEventArgs) Handles ZalvevikExplorerBarMasking.FirstDraw

        ' The three zero components give black arrows.
        Me.ZalvevikExplorerBarMasking.ArrowColor = System.Drawing.Color.FromArgb(0, 0, 0)
        Me.ZalvevikExplorerBarMasking.ArrowOffset = New System.Drawing.Point(-17, -3)
        Me.ZalvevikExplorerBarMasking.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.HighlightType = Zalvevik.WinControl.ExplorerBar.enumHighlightType.Image
        ' Magenta is the colour passed to the control as its mask colour for this image-based
        ' skin.
        Me.ZalvevikExplorerBarMasking.MaskColor = System.Drawing.Color.Magenta
        Me.ZalvevikExplorerBarMasking.SmoothScroll = True
        Me.ZalvevikExplorerBarMasking.ListBackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.ZalvevikExplorerBarMasking.ListBackColorTo = System.Drawing.Color.FromArgb(176, 196, 222)
        Me.ZalvevikExplorerBarMasking.ListFont = New System.Drawing.Font("BookwomanSH", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The header and footer images are read from picBot and picTop when this runs, so those
        ' picture boxes must hold images before the bar first draws.
        Me.ZalvevikExplorerBarMasking.ListFooterImage = Me.picBot.Image
        Me.ZalvevikExplorerBarMasking.ListForeColor = System.Drawing.Color.Black
        Me.ZalvevikExplorerBarMasking.ListForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListHeaderImage = Me.picTop.Image
        Me.ZalvevikExplorerBarMasking.ListImageOffset = New System.Drawing.Point(26, 1)
        Me.ZalvevikExplorerBarMasking.ListMargin = 10
        Me.ZalvevikExplorerBarMasking.ListOutline = False
        Me.ZalvevikExplorerBarMasking.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListTextIndent = 28
        Me.ZalvevikExplorerBarMasking.ItemBackColor = System.Drawing.Color.FromArgb(176, 196, 222)
        ' Color.Empty is passed for the hover, select and border colours, so no explicit colour is
        ' set for those states.
        Me.ZalvevikExplorerBarMasking.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemBackColorTo = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.ZalvevikExplorerBarMasking.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemFont = New System.Drawing.Font("BookwomanSH", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarMasking.ItemFontOver = New System.Drawing.Font("BookwomanSH", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarMasking.ItemForeColor = System.Drawing.Color.SaddleBrown
        Me.ZalvevikExplorerBarMasking.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemForeColorSelect = System.Drawing.Color.Empty


        Dim lst As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Dim objItem As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem
        lst = Me.ZalvevikExplorerBarMasking.Lists.Add("Items")
        ' Each list's header image comes from ImageListMask by position, so that list needs at
        ' least three images (indexes 0 to 2).
        lst.Image = Me.ImageListMask.Images(0)
        ' Only the Items list is set to expanded; Options and Rules keep the list's default state.
        lst.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Expanded
        objItem = lst.Items.Add("Game Play")
        ' The background images rotate through picPiece1 to picPiece4 in order, starting again at
        ' picPiece1 for each new list.
        objItem.BackgroundImage = Me.picPiece1.Image
        objItem = lst.Items.Add("Strategies")
        objItem.BackgroundImage = Me.picPiece2.Image
        objItem = lst.Items.Add("Multi-Player")
        objItem.BackgroundImage = Me.picPiece3.Image
        objItem = lst.Items.Add("Online Play")
        objItem.BackgroundImage = Me.picPiece4.Image

        ' Options uses only the first two pieces, because it has only two items.
        lst = Me.ZalvevikExplorerBarMasking.Lists.Add("Options")
        lst.Image = Me.ImageListMask.Images(1)
        objItem = lst.Items.Add("Video")
        objItem.BackgroundImage = Me.picPiece1.Image
        objItem = lst.Items.Add("Sound")
        objItem.BackgroundImage = Me.picPiece2.Image

        ' Rules uses pieces 1 to 3 for its three items.
        lst = Me.ZalvevikExplorerBarMasking.Lists.Add("Rules")
        lst.Image = Me.ImageListMask.Images(2)
        objItem = lst.Items.Add("How do I?")
        objItem.BackgroundImage = Me.picPiece1.Image
        objItem = lst.Items.Add("Search")
        objItem.BackgroundImage = Me.picPiece2.Image
        objItem = lst.Items.Add("Contents")
        objItem.BackgroundImage = Me.picPiece3.Image
    End Sub
#End Region
End Class
