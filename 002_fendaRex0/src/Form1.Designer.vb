<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Deleted Items", 1, 1)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Drafts", 2, 2)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unread Mail", 4, 4)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Hold", 4, 4)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Inbox (2)", 3, 3, New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode4})
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Junk Mail [1]", 5, 5)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Outbox", 6, 6)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sent Items", 7, 7)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Search Folders", 8, 8)
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mailbox - John Doe", 0, 0, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode5, TreeNode6, TreeNode7, TreeNode8, TreeNode9})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Archive Folders", 9, 9)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Deleted Items", 1, 1)
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Drafts", 2, 2)
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Unread Mail", 4, 4)
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Hold", 4, 4)
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Inbox (2)", 3, 3, New System.Windows.Forms.TreeNode() {TreeNode15, TreeNode16})
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Junk Mail [1]", 5, 5)
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Outbox", 6, 6)
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sent Items", 7, 7)
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Search Folders", 8, 8)
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mailbox - John Doe", 0, 0, New System.Windows.Forms.TreeNode() {TreeNode12, TreeNode14, TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21})
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Archive Folders", 9, 9)
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Microsoft Office Online", -2, -2)
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Shortcuts", -2, -2, New System.Windows.Forms.TreeNode() {TreeNode24})
        Dim zalvevikExplorerItem2 As Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem
        Dim zalvevikExplorerItem1 As Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem
        Dim zalvevikExplorerItem3 As Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerItem
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerBarIntroOL = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.ZalvevikExplorerList5 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageListOL20 = New System.Windows.Forms.ImageList(Me.components)
        Me.ZalvevikExplorerList6 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerList7 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.ZalvevikExplorerList8 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label22 = New System.Windows.Forms.Label
        Me.RadioButton18 = New System.Windows.Forms.RadioButton
        Me.RadioButton19 = New System.Windows.Forms.RadioButton
        Me.RadioButton20 = New System.Windows.Forms.RadioButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.RadioButton11 = New System.Windows.Forms.RadioButton
        Me.RadioButton12 = New System.Windows.Forms.RadioButton
        Me.RadioButton13 = New System.Windows.Forms.RadioButton
        Me.RadioButton14 = New System.Windows.Forms.RadioButton
        Me.RadioButton15 = New System.Windows.Forms.RadioButton
        Me.RadioButton16 = New System.Windows.Forms.RadioButton
        Me.RadioButton17 = New System.Windows.Forms.RadioButton
        Me.ZalvevikExplorerList10 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.RadioButton21 = New System.Windows.Forms.RadioButton
        Me.RadioButton22 = New System.Windows.Forms.RadioButton
        Me.RadioButton23 = New System.Windows.Forms.RadioButton
        Me.RadioButton24 = New System.Windows.Forms.RadioButton
        Me.RadioButton25 = New System.Windows.Forms.RadioButton
        Me.ZalvevikExplorerList11 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.ZalvevikExplorerList12 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.TreeView3 = New System.Windows.Forms.TreeView
        Me.ImageListOL24 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListOL26 = New System.Windows.Forms.ImageList(Me.components)
        Me.ZalvevikExplorerBarIntroCP = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.ZalvevikExplorerList3 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList4 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ImageListControlPanelS = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label34 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerBarStyles = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optExpSidebar = New System.Windows.Forms.RadioButton
        Me.optExplNav = New System.Windows.Forms.RadioButton
        Me.optExplTool = New System.Windows.Forms.RadioButton
        Me.optExpOlive = New System.Windows.Forms.RadioButton
        Me.optExpBlue = New System.Windows.Forms.RadioButton
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerBarFrames = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.ZalvevikExplorerList1 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.Label7 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Button1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerList2 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.ImageListFrames = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.PictureBoxDragMe = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerBarMCDO = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.ImageListMCDO = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerBarMasking = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.picPiece4 = New System.Windows.Forms.PictureBox
        Me.picPiece3 = New System.Windows.Forms.PictureBox
        Me.picPiece2 = New System.Windows.Forms.PictureBox
        Me.picPiece1 = New System.Windows.Forms.PictureBox
        Me.picBot = New System.Windows.Forms.PictureBox
        Me.picTop = New System.Windows.Forms.PictureBox
        Me.ImageListControlPanelL = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnFeatures = New System.Windows.Forms.Button
        Me.imgItemsSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.imgItemsLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.imgListSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.imgEmpty = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListMask = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipOL = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.ZalvevikExplorerBar1 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
        Me.ZalvevikExplorerList9 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList13 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList14 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList15 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList16 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList17 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.ZalvevikExplorerList18 = New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.ZalvevikExplorerBarIntroOL.SuspendLayout()
        Me.ZalvevikExplorerList5.SuspendLayout()
        Me.ZalvevikExplorerList6.SuspendLayout()
        Me.ZalvevikExplorerList7.SuspendLayout()
        Me.ZalvevikExplorerList8.SuspendLayout()
        Me.ZalvevikExplorerList10.SuspendLayout()
        Me.ZalvevikExplorerList11.SuspendLayout()
        Me.ZalvevikExplorerList12.SuspendLayout()
        Me.ZalvevikExplorerBarIntroCP.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.ZalvevikExplorerBarFrames.SuspendLayout()
        Me.ZalvevikExplorerList1.SuspendLayout()
        Me.ZalvevikExplorerList2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBoxDragMe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPiece4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPiece3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPiece2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPiece1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(172, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(618, 102)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Lucida Sans", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(161, 22)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "zalvevikExplorerBar"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(9, 95)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(781, 434)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.ZalvevikExplorerBarIntroOL)
        Me.TabPage1.Controls.Add(Me.ZalvevikExplorerBarIntroCP)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(773, 407)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Introduction"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label13.Location = New System.Drawing.Point(617, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(132, 89)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "zalvevikExplorerBar in Navigation Style simulating the Microsoft Outlook TM navigatio" & _
            "n bar."
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Lucida Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(212, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 83)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "zalvevikExplorerBar in Explorer Style simulating the Microsoft Control Panel explorer."
        '
        'ZalvevikExplorerBarIntroOL
        '
        Me.ZalvevikExplorerBarIntroOL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ZalvevikExplorerBarIntroOL.ArrowAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ZalvevikExplorerBarIntroOL.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ArrowStyle = Zalvevik.WinControl.ExplorerBar.enumArrowStyle.Dark
        Me.ZalvevikExplorerBarIntroOL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.BorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.BorderType = Zalvevik.enumBorderType.Solid
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList5)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList6)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList7)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList8)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList10)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList11)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList12)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList9)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList13)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList14)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList15)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList16)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList17)
        Me.ZalvevikExplorerBarIntroOL.Controls.Add(Me.ZalvevikExplorerList18)
        Me.ZalvevikExplorerBarIntroOL.ControlType = Zalvevik.WinControl.ExplorerBar.enumControlType.Outlook
        Me.ZalvevikExplorerBarIntroOL.FixedBars = 7
        Me.ZalvevikExplorerBarIntroOL.ItemBackColor = System.Drawing.SystemColors.Control
        Me.ZalvevikExplorerBarIntroOL.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.ItemBackColorTo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ItemBorderColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ItemBorderColorSelect = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ItemFont = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.ZalvevikExplorerBarIntroOL.ItemFontOver = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.ZalvevikExplorerBarIntroOL.ItemForeColor = System.Drawing.SystemColors.ControlText
        Me.ZalvevikExplorerBarIntroOL.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.ItemTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ZalvevikExplorerBarIntroOL.ListBackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBackColorOver = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBackColorOverTo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBackColorSelect = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBackColorSelectTo = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBackColorTo = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListBorderType = Zalvevik.enumBorderType.Solid
        Me.ZalvevikExplorerBarIntroOL.ListFillType = Zalvevik.enumFillType.VerticalCenterGradient
        Me.ZalvevikExplorerBarIntroOL.ListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarIntroOL.ListFontOver = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ZalvevikExplorerBarIntroOL.ListForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListForeColorOver = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListForeColorSelect = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.ListHeight = 28
        Me.ZalvevikExplorerBarIntroOL.ListImageOffset = New System.Drawing.Point(2, 0)
        Me.ZalvevikExplorerBarIntroOL.ListImages = Me.ImageListOL24
        Me.ZalvevikExplorerBarIntroOL.ListIndex = 4
        Me.ZalvevikExplorerBarIntroOL.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.Lists.AddRange(New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList() {Me.ZalvevikExplorerList9, Me.ZalvevikExplorerList13, Me.ZalvevikExplorerList14, Me.ZalvevikExplorerList15, Me.ZalvevikExplorerList16, Me.ZalvevikExplorerList17, Me.ZalvevikExplorerList18})
        Me.ZalvevikExplorerBarIntroOL.ListSmallImages = Me.ImageListOL26
        Me.ZalvevikExplorerBarIntroOL.Location = New System.Drawing.Point(383, 6)
        Me.ZalvevikExplorerBarIntroOL.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroOL.Name = "ZalvevikExplorerBarIntroOL"
        Me.ZalvevikExplorerBarIntroOL.NavButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.NavButtonBackColorTo = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.NavButtonBorderColor = System.Drawing.SystemColors.ControlDark
        Me.ZalvevikExplorerBarIntroOL.NavButtonBorderType = Zalvevik.enumBorderType.SolidAndFlat3D
        Me.ZalvevikExplorerBarIntroOL.NavButtonSize = 17
        Me.ZalvevikExplorerBarIntroOL.Size = New System.Drawing.Size(214, 398)
        Me.ZalvevikExplorerBarIntroOL.SplitterBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.SplitterBackColorTo = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarIntroOL.SplitterFillType = Zalvevik.enumFillType.HorizontalGradient
        Me.ZalvevikExplorerBarIntroOL.TabIndex = 1
        '
        'ZalvevikExplorerList5
        '
        Me.ZalvevikExplorerList5.AutoScroll = True
        Me.ZalvevikExplorerList5.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList5.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList5.Controls.Add(Me.TreeView1)
        Me.ZalvevikExplorerList5.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList5.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList5.ImageIndex = 0
        Me.ZalvevikExplorerList5.ImageSmallIndex = 0
        Me.ZalvevikExplorerList5.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList5.Name = "ZalvevikExplorerList5"
        Me.ZalvevikExplorerList5.Panel = True
        Me.ZalvevikExplorerList5.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList5.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList5.TabIndex = 1
        Me.ZalvevikExplorerList5.Title = "Mail"
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageListOL20
        Me.TreeView1.ItemHeight = 18
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.ImageIndex = 1
        TreeNode1.Name = "Node0"
        TreeNode1.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode1.SelectedImageIndex = 1
        TreeNode1.Text = "Deleted Items"
        TreeNode2.ImageIndex = 2
        TreeNode2.Name = "Node1"
        TreeNode2.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode2.SelectedImageIndex = 2
        TreeNode2.Text = "Drafts"
        TreeNode3.ImageIndex = 4
        TreeNode3.Name = "Node2"
        TreeNode3.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode3.SelectedImageIndex = 4
        TreeNode3.Text = "Unread Mail"
        TreeNode4.ImageIndex = 4
        TreeNode4.Name = "Node3"
        TreeNode4.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode4.SelectedImageIndex = 4
        TreeNode4.Text = "Hold"
        TreeNode5.ImageIndex = 3
        TreeNode5.Name = "Node1"
        TreeNode5.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode5.SelectedImageIndex = 3
        TreeNode5.Text = "Inbox (2)"
        TreeNode6.ImageIndex = 5
        TreeNode6.Name = "Node2"
        TreeNode6.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode6.SelectedImageIndex = 5
        TreeNode6.Text = "Junk Mail [1]"
        TreeNode7.ImageIndex = 6
        TreeNode7.Name = "Node3"
        TreeNode7.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode7.SelectedImageIndex = 6
        TreeNode7.Text = "Outbox"
        TreeNode8.ImageIndex = 7
        TreeNode8.Name = "Node4"
        TreeNode8.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode8.SelectedImageIndex = 7
        TreeNode8.Text = "Sent Items"
        TreeNode9.ImageIndex = 8
        TreeNode9.Name = "Node5"
        TreeNode9.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode9.SelectedImageIndex = 8
        TreeNode9.Text = "Search Folders"
        TreeNode10.ImageIndex = 0
        TreeNode10.Name = "Node0"
        TreeNode10.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode10.SelectedImageIndex = 0
        TreeNode10.Text = "Mailbox - John Doe"
        TreeNode11.ImageIndex = 9
        TreeNode11.Name = "Node6"
        TreeNode11.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode11.SelectedImageIndex = 9
        TreeNode11.Text = "Archive Folders"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode11})
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.ShowLines = False
        Me.TreeView1.Size = New System.Drawing.Size(1, 1)
        Me.TreeView1.TabIndex = 1
        '
        'ImageListOL20
        '
        Me.ImageListOL20.ImageStream = CType(resources.GetObject("ImageListOL20.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListOL20.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOL20.Images.SetKeyName(0, "XPOL26.ico")
        Me.ImageListOL20.Images.SetKeyName(1, "XPOL211.ico")
        Me.ImageListOL20.Images.SetKeyName(2, "XPOL212.ico")
        Me.ImageListOL20.Images.SetKeyName(3, "XPOL28.ico")
        Me.ImageListOL20.Images.SetKeyName(4, "XPOL25.ico")
        Me.ImageListOL20.Images.SetKeyName(5, "XPOL214.ico")
        Me.ImageListOL20.Images.SetKeyName(6, "XPOL29.ico")
        Me.ImageListOL20.Images.SetKeyName(7, "XPOL210.ico")
        Me.ImageListOL20.Images.SetKeyName(8, "XPOL213.ico")
        Me.ImageListOL20.Images.SetKeyName(9, "XPOL27.ico")
        '
        'ZalvevikExplorerList6
        '
        Me.ZalvevikExplorerList6.AutoScroll = True
        Me.ZalvevikExplorerList6.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList6.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList6.Controls.Add(Me.Label18)
        Me.ZalvevikExplorerList6.Controls.Add(Me.Label19)
        Me.ZalvevikExplorerList6.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList6.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList6.ImageIndex = 1
        Me.ZalvevikExplorerList6.ImageSmallIndex = 1
        Me.ZalvevikExplorerList6.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList6.Name = "ZalvevikExplorerList6"
        Me.ZalvevikExplorerList6.Panel = True
        Me.ZalvevikExplorerList6.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList6.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList6.TabIndex = 2
        Me.ZalvevikExplorerList6.Title = "Calendar"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(15, 30)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 13)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Share My Calendar..."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(15, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(137, 13)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Open a Shared Calendar..."
        '
        'ZalvevikExplorerList7
        '
        Me.ZalvevikExplorerList7.AutoScroll = True
        Me.ZalvevikExplorerList7.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList7.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList7.Controls.Add(Me.Label23)
        Me.ZalvevikExplorerList7.Controls.Add(Me.Label16)
        Me.ZalvevikExplorerList7.Controls.Add(Me.Label15)
        Me.ZalvevikExplorerList7.Controls.Add(Me.Label14)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton8)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton9)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton10)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton6)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton7)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton5)
        Me.ZalvevikExplorerList7.Controls.Add(Me.RadioButton4)
        Me.ZalvevikExplorerList7.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList7.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList7.ImageIndex = 2
        Me.ZalvevikExplorerList7.ImageSmallIndex = 2
        Me.ZalvevikExplorerList7.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList7.Name = "ZalvevikExplorerList7"
        Me.ZalvevikExplorerList7.Panel = True
        Me.ZalvevikExplorerList7.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList7.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList7.TabIndex = 3
        Me.ZalvevikExplorerList7.Title = "Contacts"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label23.Location = New System.Drawing.Point(0, 161)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(211, 2)
        Me.Label23.TabIndex = 34
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(22, 203)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 13)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "Customize View..."
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(22, 186)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Share My Contacts..."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(22, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 13)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Open Shared Contacts..."
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(18, 135)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(108, 17)
        Me.RadioButton8.TabIndex = 16
        Me.RadioButton8.Text = "By Follow-up Flag"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(18, 114)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(81, 17)
        Me.RadioButton9.TabIndex = 15
        Me.RadioButton9.Text = "By Location"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(18, 92)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(84, 17)
        Me.RadioButton10.TabIndex = 14
        Me.RadioButton10.Text = "By Company"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(18, 71)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton6.TabIndex = 13
        Me.RadioButton6.Text = "By Category"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(18, 49)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton7.TabIndex = 12
        Me.RadioButton7.Text = "Phone List"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(18, 28)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(135, 17)
        Me.RadioButton5.TabIndex = 11
        Me.RadioButton5.Text = "Detailed Address Cards"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Location = New System.Drawing.Point(18, 7)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(93, 17)
        Me.RadioButton4.TabIndex = 10
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Address Cards"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'ZalvevikExplorerList8
        '
        Me.ZalvevikExplorerList8.AutoScroll = True
        Me.ZalvevikExplorerList8.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList8.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList8.Controls.Add(Me.Label22)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton18)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton19)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton20)
        Me.ZalvevikExplorerList8.Controls.Add(Me.Label17)
        Me.ZalvevikExplorerList8.Controls.Add(Me.Label20)
        Me.ZalvevikExplorerList8.Controls.Add(Me.Label21)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton11)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton12)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton13)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton14)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton15)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton16)
        Me.ZalvevikExplorerList8.Controls.Add(Me.RadioButton17)
        Me.ZalvevikExplorerList8.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList8.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList8.ImageIndex = 3
        Me.ZalvevikExplorerList8.ImageSmallIndex = 3
        Me.ZalvevikExplorerList8.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList8.Name = "ZalvevikExplorerList8"
        Me.ZalvevikExplorerList8.Panel = True
        Me.ZalvevikExplorerList8.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList8.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList8.TabIndex = 5
        Me.ZalvevikExplorerList8.Title = "Tasks"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label22.Location = New System.Drawing.Point(-1, 218)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(195, 2)
        Me.Label22.TabIndex = 33
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(15, 193)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(79, 17)
        Me.RadioButton18.TabIndex = 32
        Me.RadioButton18.Text = "Assignment"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton19
        '
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Location = New System.Drawing.Point(15, 173)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton19.TabIndex = 31
        Me.RadioButton19.Text = "By Category"
        Me.RadioButton19.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(15, 152)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(98, 17)
        Me.RadioButton20.TabIndex = 30
        Me.RadioButton20.Text = "Overdue Tasks"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(19, 264)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 13)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "Customize View..."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(19, 245)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(94, 13)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "Share My Tasks..."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(19, 227)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(112, 13)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Open Shared Tasks..."
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(15, 131)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(79, 17)
        Me.RadioButton11.TabIndex = 26
        Me.RadioButton11.Text = "Assignment"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(15, 110)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton12.TabIndex = 25
        Me.RadioButton12.Text = "By Category"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(15, 90)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(98, 17)
        Me.RadioButton13.TabIndex = 24
        Me.RadioButton13.Text = "Overdue Tasks"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(15, 69)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(108, 17)
        Me.RadioButton14.TabIndex = 23
        Me.RadioButton14.Text = "Next Seven Days"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(15, 49)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(87, 17)
        Me.RadioButton15.TabIndex = 22
        Me.RadioButton15.Text = "Active Tasks"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(15, 28)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(83, 17)
        Me.RadioButton16.TabIndex = 21
        Me.RadioButton16.Text = "Detailed List"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Checked = True
        Me.RadioButton17.Location = New System.Drawing.Point(15, 7)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(75, 17)
        Me.RadioButton17.TabIndex = 20
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "Simple List"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'ZalvevikExplorerList10
        '
        Me.ZalvevikExplorerList10.AutoScroll = True
        Me.ZalvevikExplorerList10.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList10.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList10.Controls.Add(Me.Label24)
        Me.ZalvevikExplorerList10.Controls.Add(Me.Label25)
        Me.ZalvevikExplorerList10.Controls.Add(Me.Label26)
        Me.ZalvevikExplorerList10.Controls.Add(Me.Label27)
        Me.ZalvevikExplorerList10.Controls.Add(Me.RadioButton21)
        Me.ZalvevikExplorerList10.Controls.Add(Me.RadioButton22)
        Me.ZalvevikExplorerList10.Controls.Add(Me.RadioButton23)
        Me.ZalvevikExplorerList10.Controls.Add(Me.RadioButton24)
        Me.ZalvevikExplorerList10.Controls.Add(Me.RadioButton25)
        Me.ZalvevikExplorerList10.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList10.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList10.ImageIndex = 4
        Me.ZalvevikExplorerList10.ImageSmallIndex = 4
        Me.ZalvevikExplorerList10.Location = New System.Drawing.Point(1, 1)
        Me.ZalvevikExplorerList10.Name = "ZalvevikExplorerList10"
        Me.ZalvevikExplorerList10.Panel = True
        Me.ZalvevikExplorerList10.Size = New System.Drawing.Size(212, 192)
        Me.ZalvevikExplorerList10.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList10.TabIndex = 7
        Me.ZalvevikExplorerList10.Title = "Notes"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label24.Location = New System.Drawing.Point(0, 119)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(210, 2)
        Me.Label24.TabIndex = 43
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(22, 168)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(93, 13)
        Me.Label25.TabIndex = 42
        Me.Label25.Text = "Customize View..."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(22, 150)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(95, 13)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "Share My Notes..."
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(22, 133)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(113, 13)
        Me.Label27.TabIndex = 40
        Me.Label27.Text = "Open Shared Notes..."
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(18, 91)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton21.TabIndex = 39
        Me.RadioButton21.Text = "By Color"
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'RadioButton22
        '
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.Location = New System.Drawing.Point(18, 69)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton22.TabIndex = 38
        Me.RadioButton22.Text = "By Category"
        Me.RadioButton22.UseVisualStyleBackColor = True
        '
        'RadioButton23
        '
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.Location = New System.Drawing.Point(18, 48)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(106, 17)
        Me.RadioButton23.TabIndex = 37
        Me.RadioButton23.Text = "Last Seven Days"
        Me.RadioButton23.UseVisualStyleBackColor = True
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(18, 26)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(72, 17)
        Me.RadioButton24.TabIndex = 36
        Me.RadioButton24.Text = "Notes List"
        Me.RadioButton24.UseVisualStyleBackColor = True
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Checked = True
        Me.RadioButton25.Location = New System.Drawing.Point(18, 6)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton25.TabIndex = 35
        Me.RadioButton25.TabStop = True
        Me.RadioButton25.Text = "Icons"
        Me.RadioButton25.UseVisualStyleBackColor = True
        '
        'ZalvevikExplorerList11
        '
        Me.ZalvevikExplorerList11.AutoScroll = True
        Me.ZalvevikExplorerList11.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList11.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList11.Controls.Add(Me.Label28)
        Me.ZalvevikExplorerList11.Controls.Add(Me.Label29)
        Me.ZalvevikExplorerList11.Controls.Add(Me.Label30)
        Me.ZalvevikExplorerList11.Controls.Add(Me.TreeView2)
        Me.ZalvevikExplorerList11.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList11.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList11.ImageIndex = 5
        Me.ZalvevikExplorerList11.ImageSmallIndex = 5
        Me.ZalvevikExplorerList11.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList11.Name = "ZalvevikExplorerList11"
        Me.ZalvevikExplorerList11.Panel = True
        Me.ZalvevikExplorerList11.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList11.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList11.TabIndex = 8
        Me.ZalvevikExplorerList11.Title = "Folder List"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label28.Location = New System.Drawing.Point(0, 188)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(193, 2)
        Me.Label28.TabIndex = 46
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(22, 212)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(126, 13)
        Me.Label29.TabIndex = 45
        Me.Label29.Text = "Data File Management..."
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(22, 194)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(76, 13)
        Me.Label30.TabIndex = 44
        Me.Label30.Text = "Folder Sizes..."
        '
        'TreeView2
        '
        Me.TreeView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.ImageList = Me.ImageListOL20
        Me.TreeView2.ItemHeight = 18
        Me.TreeView2.Location = New System.Drawing.Point(3, 0)
        Me.TreeView2.Name = "TreeView2"
        TreeNode12.ImageIndex = 1
        TreeNode12.Name = "Node0"
        TreeNode12.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode12.SelectedImageIndex = 1
        TreeNode12.Text = "Deleted Items"
        TreeNode14.ImageIndex = 2
        TreeNode14.Name = "Node1"
        TreeNode14.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode14.SelectedImageIndex = 2
        TreeNode14.Text = "Drafts"
        TreeNode15.ImageIndex = 4
        TreeNode15.Name = "Node2"
        TreeNode15.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode15.SelectedImageIndex = 4
        TreeNode15.Text = "Unread Mail"
        TreeNode16.ImageIndex = 4
        TreeNode16.Name = "Node3"
        TreeNode16.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode16.SelectedImageIndex = 4
        TreeNode16.Text = "Hold"
        TreeNode17.ImageIndex = 3
        TreeNode17.Name = "Node1"
        TreeNode17.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode17.SelectedImageIndex = 3
        TreeNode17.Text = "Inbox (2)"
        TreeNode18.ImageIndex = 5
        TreeNode18.Name = "Node2"
        TreeNode18.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode18.SelectedImageIndex = 5
        TreeNode18.Text = "Junk Mail [1]"
        TreeNode19.ImageIndex = 6
        TreeNode19.Name = "Node3"
        TreeNode19.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode19.SelectedImageIndex = 6
        TreeNode19.Text = "Outbox"
        TreeNode20.ImageIndex = 7
        TreeNode20.Name = "Node4"
        TreeNode20.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode20.SelectedImageIndex = 7
        TreeNode20.Text = "Sent Items"
        TreeNode21.ImageIndex = 8
        TreeNode21.Name = "Node5"
        TreeNode21.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode21.SelectedImageIndex = 8
        TreeNode21.Text = "Search Folders"
        TreeNode22.ImageIndex = 0
        TreeNode22.Name = "Node0"
        TreeNode22.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode22.SelectedImageIndex = 0
        TreeNode22.Text = "Mailbox - John Doe"
        TreeNode23.ImageIndex = 9
        TreeNode23.Name = "Node6"
        TreeNode23.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode23.SelectedImageIndex = 9
        TreeNode23.Text = "Archive Folders"
        Me.TreeView2.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode22, TreeNode23})
        Me.TreeView2.SelectedImageIndex = 0
        Me.TreeView2.ShowLines = False
        Me.TreeView2.Size = New System.Drawing.Size(184, 185)
        Me.TreeView2.TabIndex = 2
        '
        'ZalvevikExplorerList12
        '
        Me.ZalvevikExplorerList12.AutoScroll = True
        Me.ZalvevikExplorerList12.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList12.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList12.Controls.Add(Me.Label31)
        Me.ZalvevikExplorerList12.Controls.Add(Me.Label32)
        Me.ZalvevikExplorerList12.Controls.Add(Me.Label33)
        Me.ZalvevikExplorerList12.Controls.Add(Me.TreeView3)
        Me.ZalvevikExplorerList12.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList12.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList12.ImageIndex = 6
        Me.ZalvevikExplorerList12.ImageSmallIndex = 6
        Me.ZalvevikExplorerList12.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList12.Name = "ZalvevikExplorerList12"
        Me.ZalvevikExplorerList12.Panel = True
        Me.ZalvevikExplorerList12.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList12.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList12.TabIndex = 9
        Me.ZalvevikExplorerList12.Title = "Shortcuts"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Label31.Location = New System.Drawing.Point(2, 75)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(208, 2)
        Me.Label31.TabIndex = 50
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(24, 99)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(106, 13)
        Me.Label32.TabIndex = 49
        Me.Label32.Text = "Add New Shortcut..."
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(24, 81)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(94, 13)
        Me.Label33.TabIndex = 48
        Me.Label33.Text = "Add New Group..."
        '
        'TreeView3
        '
        Me.TreeView3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView3.ItemHeight = 18
        Me.TreeView3.Location = New System.Drawing.Point(5, 6)
        Me.TreeView3.Name = "TreeView3"
        TreeNode24.ImageIndex = -2
        TreeNode24.Name = "Node0"
        TreeNode24.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode24.SelectedImageIndex = -2
        TreeNode24.Text = "Microsoft Office Online"
        TreeNode25.ImageIndex = -2
        TreeNode25.Name = "Node0"
        TreeNode25.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TreeNode25.SelectedImageIndex = -2
        TreeNode25.Text = "Shortcuts"
        Me.TreeView3.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode25})
        Me.TreeView3.ShowLines = False
        Me.TreeView3.Size = New System.Drawing.Size(184, 55)
        Me.TreeView3.TabIndex = 47
        '
        'ImageListOL24
        '
        Me.ImageListOL24.ImageStream = CType(resources.GetObject("ImageListOL24.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListOL24.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOL24.Images.SetKeyName(0, "XPOL216.ico")
        Me.ImageListOL24.Images.SetKeyName(1, "XPOL20.ico")
        Me.ImageListOL24.Images.SetKeyName(2, "XPOL21.ico")
        Me.ImageListOL24.Images.SetKeyName(3, "XPOL24.ico")
        Me.ImageListOL24.Images.SetKeyName(4, "XPOL23.ico")
        Me.ImageListOL24.Images.SetKeyName(5, "XPOL25.ico")
        Me.ImageListOL24.Images.SetKeyName(6, "XPOL215.ico")
        '
        'ImageListOL26
        '
        Me.ImageListOL26.ImageStream = CType(resources.GetObject("ImageListOL26.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListOL26.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOL26.Images.SetKeyName(0, "XPOL216.ico")
        Me.ImageListOL26.Images.SetKeyName(1, "XPOL20.ico")
        Me.ImageListOL26.Images.SetKeyName(2, "XPOL21.ico")
        Me.ImageListOL26.Images.SetKeyName(3, "XPOL24.ico")
        Me.ImageListOL26.Images.SetKeyName(4, "XPOL23.ico")
        Me.ImageListOL26.Images.SetKeyName(5, "XPOL25.ico")
        Me.ImageListOL26.Images.SetKeyName(6, "XPOL215.ico")
        '
        'ZalvevikExplorerBarIntroCP
        '
        Me.ZalvevikExplorerBarIntroCP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZalvevikExplorerBarIntroCP.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.Controls.Add(Me.ZalvevikExplorerList3)
        Me.ZalvevikExplorerBarIntroCP.Controls.Add(Me.ZalvevikExplorerList4)
        Me.ZalvevikExplorerBarIntroCP.ItemBackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ItemFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarIntroCP.ItemFontOver = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarIntroCP.ItemForeColor = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.ItemForeColorOver = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ItemHeightOffset = 17
        Me.ZalvevikExplorerBarIntroCP.ItemImages = Me.ImageListControlPanelS
        Me.ZalvevikExplorerBarIntroCP.ListBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.ListBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ListBackColorOverTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ListBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ListBackColorSelectTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ListBackColorTo = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.ListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarIntroCP.ListFontOver = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarIntroCP.ListForeColor = System.Drawing.Color.FromArgb(CType(CType(86, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ZalvevikExplorerBarIntroCP.ListForeColorOver = System.Drawing.Color.DarkKhaki
        Me.ZalvevikExplorerBarIntroCP.ListForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ListImages = Me.ImageListControlPanelS
        Me.ZalvevikExplorerBarIntroCP.ListLeftNotch = 3
        Me.ZalvevikExplorerBarIntroCP.ListMargin = 14
        Me.ZalvevikExplorerBarIntroCP.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.ListRightNotch = 3
        Me.ZalvevikExplorerBarIntroCP.Lists.AddRange(New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList() {Me.ZalvevikExplorerList3, Me.ZalvevikExplorerList4})
        Me.ZalvevikExplorerBarIntroCP.Location = New System.Drawing.Point(6, 6)
        Me.ZalvevikExplorerBarIntroCP.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarIntroCP.Name = "ZalvevikExplorerBarIntroCP"
        Me.ZalvevikExplorerBarIntroCP.Size = New System.Drawing.Size(200, 398)
        Me.ZalvevikExplorerBarIntroCP.TabIndex = 0
        '
        'ZalvevikExplorerList3
        '
        Me.ZalvevikExplorerList3.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(46, Byte), Integer))
        Me.ZalvevikExplorerList3.BackColorTo = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.ZalvevikExplorerList3.FillType = Zalvevik.enumFillType.VerticalGradient
        Me.ZalvevikExplorerList3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerList3.FontOver = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerList3.ForeColor = System.Drawing.Color.White
        Me.ZalvevikExplorerList3.ForeColorOver = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.ZalvevikExplorerList3.ImageIndex = 0
        zalvevikExplorerItem2.BackColor = System.Drawing.Color.Empty
        zalvevikExplorerItem2.BackColorTo = System.Drawing.Color.Empty
        zalvevikExplorerItem2.ForeColor = System.Drawing.Color.Empty
        zalvevikExplorerItem2.ForeColorOver = System.Drawing.Color.Empty
        zalvevikExplorerItem2.ImageIndex = 0
        zalvevikExplorerItem2.Text = "Switch to Classic View"
        Me.ZalvevikExplorerList3.Items.Add(zalvevikExplorerItem2)
        Me.ZalvevikExplorerList3.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList3.Name = "ZalvevikExplorerList3"
        Me.ZalvevikExplorerList3.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList3.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Expanded
        Me.ZalvevikExplorerList3.TabIndex = 1
        Me.ZalvevikExplorerList3.Title = "Control Panel"
        '
        'ZalvevikExplorerList4
        '
        Me.ZalvevikExplorerList4.BackColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList4.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList4.Font = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerList4.ForeColor = System.Drawing.Color.Olive
        Me.ZalvevikExplorerList4.ForeColorOver = System.Drawing.Color.Empty
        zalvevikExplorerItem1.BackColor = System.Drawing.Color.Empty
        zalvevikExplorerItem1.BackColorTo = System.Drawing.Color.Empty
        zalvevikExplorerItem1.ForeColor = System.Drawing.Color.Empty
        zalvevikExplorerItem1.ForeColorOver = System.Drawing.Color.Empty
        zalvevikExplorerItem1.ImageIndex = 1
        zalvevikExplorerItem1.Text = "Windows Update"
        zalvevikExplorerItem3.BackColor = System.Drawing.Color.Empty
        zalvevikExplorerItem3.BackColorTo = System.Drawing.Color.Empty
        zalvevikExplorerItem3.ForeColor = System.Drawing.Color.Empty
        zalvevikExplorerItem3.ForeColorOver = System.Drawing.Color.Empty
        zalvevikExplorerItem3.ImageIndex = 2
        zalvevikExplorerItem3.Text = "Help and Support"
        Me.ZalvevikExplorerList4.Items.Add(zalvevikExplorerItem1)
        Me.ZalvevikExplorerList4.Items.Add(zalvevikExplorerItem3)
        Me.ZalvevikExplorerList4.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList4.Name = "ZalvevikExplorerList4"
        Me.ZalvevikExplorerList4.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList4.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Expanded
        Me.ZalvevikExplorerList4.TabIndex = 2
        Me.ZalvevikExplorerList4.Title = "See Also"
        '
        'ImageListControlPanelS
        '
        Me.ImageListControlPanelS.ImageStream = CType(resources.GetObject("ImageListControlPanelS.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListControlPanelS.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListControlPanelS.Images.SetKeyName(0, "XP0.ico")
        Me.ImageListControlPanelS.Images.SetKeyName(1, "XP2.ico")
        Me.ImageListControlPanelS.Images.SetKeyName(2, "XP1.ico")
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.ZalvevikExplorerBarStyles)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(773, 407)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Styles"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label34.Location = New System.Drawing.Point(243, 36)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(459, 74)
        Me.Label34.TabIndex = 46
        Me.Label34.Text = resources.GetString("Label34.Text")
        '
        'ZalvevikExplorerBarStyles
        '
        Me.ZalvevikExplorerBarStyles.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.BorderType = Zalvevik.enumBorderType.Thin3D
        Me.ZalvevikExplorerBarStyles.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListBackColorOverTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListBackColorSelectTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.Location = New System.Drawing.Point(29, 36)
        Me.ZalvevikExplorerBarStyles.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarStyles.Name = "ZalvevikExplorerBarStyles"
        Me.ZalvevikExplorerBarStyles.NavButtonBorderType = Zalvevik.enumBorderType.Thin3D
        Me.ZalvevikExplorerBarStyles.ScrollSpeed = 6
        Me.ZalvevikExplorerBarStyles.Size = New System.Drawing.Size(184, 335)
        Me.ZalvevikExplorerBarStyles.TabIndex = 41
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optExpSidebar)
        Me.GroupBox1.Controls.Add(Me.optExplNav)
        Me.GroupBox1.Controls.Add(Me.optExplTool)
        Me.GroupBox1.Controls.Add(Me.optExpOlive)
        Me.GroupBox1.Controls.Add(Me.optExpBlue)
        Me.GroupBox1.Location = New System.Drawing.Point(284, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 90)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Styles"
        '
        'optExpSidebar
        '
        Me.optExpSidebar.AutoSize = True
        Me.optExpSidebar.Location = New System.Drawing.Point(177, 41)
        Me.optExpSidebar.Name = "optExpSidebar"
        Me.optExpSidebar.Size = New System.Drawing.Size(118, 18)
        Me.optExpSidebar.TabIndex = 4
        Me.optExpSidebar.TabStop = True
        Me.optExpSidebar.Text = "Sidebar - Outlook"
        Me.optExpSidebar.UseVisualStyleBackColor = True
        '
        'optExplNav
        '
        Me.optExplNav.AutoSize = True
        Me.optExplNav.Location = New System.Drawing.Point(23, 41)
        Me.optExplNav.Name = "optExplNav"
        Me.optExplNav.Size = New System.Drawing.Size(135, 18)
        Me.optExplNav.TabIndex = 3
        Me.optExplNav.TabStop = True
        Me.optExplNav.Text = "Navigation - Outlook"
        Me.optExplNav.UseVisualStyleBackColor = True
        '
        'optExplTool
        '
        Me.optExplTool.AutoSize = True
        Me.optExplTool.Location = New System.Drawing.Point(23, 64)
        Me.optExplTool.Name = "optExplTool"
        Me.optExplTool.Size = New System.Drawing.Size(120, 18)
        Me.optExplTool.TabIndex = 2
        Me.optExplTool.TabStop = True
        Me.optExplTool.Text = "Explorer - Toolbar"
        Me.optExplTool.UseVisualStyleBackColor = True
        '
        'optExpOlive
        '
        Me.optExpOlive.AutoSize = True
        Me.optExpOlive.Location = New System.Drawing.Point(176, 18)
        Me.optExpOlive.Name = "optExpOlive"
        Me.optExpOlive.Size = New System.Drawing.Size(108, 18)
        Me.optExpOlive.TabIndex = 1
        Me.optExpOlive.TabStop = True
        Me.optExpOlive.Text = "Explorer - Olive"
        Me.optExpOlive.UseVisualStyleBackColor = True
        '
        'optExpBlue
        '
        Me.optExpBlue.AutoSize = True
        Me.optExpBlue.Location = New System.Drawing.Point(23, 18)
        Me.optExpBlue.Name = "optExpBlue"
        Me.optExpBlue.Size = New System.Drawing.Size(103, 18)
        Me.optExpBlue.TabIndex = 0
        Me.optExpBlue.TabStop = True
        Me.optExpBlue.Text = "Explorer - Blue"
        Me.optExpBlue.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.ZalvevikExplorerBarFrames)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(773, 407)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Frames"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(255, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(448, 114)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'ZalvevikExplorerBarFrames
        '
        Me.ZalvevikExplorerBarFrames.BackColor = System.Drawing.Color.Transparent
        Me.ZalvevikExplorerBarFrames.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.BorderType = Zalvevik.enumBorderType.Thin3D
        Me.ZalvevikExplorerBarFrames.Controls.Add(Me.ZalvevikExplorerList1)
        Me.ZalvevikExplorerBarFrames.Controls.Add(Me.ZalvevikExplorerList2)
        Me.ZalvevikExplorerBarFrames.ItemBackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ZalvevikExplorerBarFrames.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ItemFont = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarFrames.ItemForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ZalvevikExplorerBarFrames.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListBackColorOverTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListBackColorSelectTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListBackColorTo = System.Drawing.SystemColors.GradientActiveCaption
        Me.ZalvevikExplorerBarFrames.ListFont = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarFrames.ListFontOver = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarFrames.ListForeColor = System.Drawing.SystemColors.ControlText
        Me.ZalvevikExplorerBarFrames.ListForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.ListImages = Me.ImageListFrames
        Me.ZalvevikExplorerBarFrames.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.Lists.AddRange(New Global.Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList() {Me.ZalvevikExplorerList1, Me.ZalvevikExplorerList2})
        Me.ZalvevikExplorerBarFrames.Location = New System.Drawing.Point(14, 17)
        Me.ZalvevikExplorerBarFrames.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarFrames.Name = "ZalvevikExplorerBarFrames"
        Me.ZalvevikExplorerBarFrames.ScrollBreaks = 2
        Me.ZalvevikExplorerBarFrames.ScrollSpeed = 5
        Me.ZalvevikExplorerBarFrames.Size = New System.Drawing.Size(215, 387)
        Me.ZalvevikExplorerBarFrames.TabIndex = 44
        '
        'ZalvevikExplorerList1
        '
        Me.ZalvevikExplorerList1.BackColor = System.Drawing.Color.Transparent
        Me.ZalvevikExplorerList1.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ZalvevikExplorerList1.Controls.Add(Me.Label7)
        Me.ZalvevikExplorerList1.Controls.Add(Me.ProgressBar1)
        Me.ZalvevikExplorerList1.Controls.Add(Me.Button1)
        Me.ZalvevikExplorerList1.Controls.Add(Me.ComboBox1)
        Me.ZalvevikExplorerList1.Controls.Add(Me.Label5)
        Me.ZalvevikExplorerList1.Controls.Add(Me.TextBox1)
        Me.ZalvevikExplorerList1.Controls.Add(Me.Label4)
        Me.ZalvevikExplorerList1.Controls.Add(Me.Label1)
        Me.ZalvevikExplorerList1.Font = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerList1.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList1.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList1.ImageIndex = 0
        Me.ZalvevikExplorerList1.Location = New System.Drawing.Point(9, 34)
        Me.ZalvevikExplorerList1.Name = "ZalvevikExplorerList1"
        Me.ZalvevikExplorerList1.Panel = True
        Me.ZalvevikExplorerList1.PanelHeight = 210
        Me.ZalvevikExplorerList1.Size = New System.Drawing.Size(197, 209)
        Me.ZalvevikExplorerList1.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Expanded
        Me.ZalvevikExplorerList1.TabIndex = 1
        Me.ZalvevikExplorerList1.Title = "Search"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Progress :"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 169)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(169, 17)
        Me.ProgressBar1.TabIndex = 6
        Me.ProgressBar1.Value = 16
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(42, 125)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 21)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Begin Search"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"C:\", "C:\My Documents", "C:\Program Files"})
        Me.ComboBox1.Location = New System.Drawing.Point(3, 90)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(172, 22)
        Me.ComboBox1.TabIndex = 4
        Me.ComboBox1.Text = "C:\"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 14)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Look In :"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(3, 43)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(172, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "*.*"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "All or part of file name :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Lucida Sans", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Search By :"
        '
        'ZalvevikExplorerList2
        '
        Me.ZalvevikExplorerList2.BackColor = System.Drawing.Color.Transparent
        Me.ZalvevikExplorerList2.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList2.Controls.Add(Me.CheckBox2)
        Me.ZalvevikExplorerList2.Controls.Add(Me.CheckBox1)
        Me.ZalvevikExplorerList2.Controls.Add(Me.RadioButton3)
        Me.ZalvevikExplorerList2.Controls.Add(Me.RadioButton2)
        Me.ZalvevikExplorerList2.Controls.Add(Me.Label9)
        Me.ZalvevikExplorerList2.Controls.Add(Me.RadioButton1)
        Me.ZalvevikExplorerList2.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList2.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList2.ImageIndex = 1
        Me.ZalvevikExplorerList2.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList2.Name = "ZalvevikExplorerList2"
        Me.ZalvevikExplorerList2.Panel = True
        Me.ZalvevikExplorerList2.PanelHeight = 140
        Me.ZalvevikExplorerList2.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList2.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList2.TabIndex = 2
        Me.ZalvevikExplorerList2.Title = "Options"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(6, 105)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(111, 17)
        Me.CheckBox2.TabIndex = 14
        Me.CheckBox2.Text = "Search subfolders"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(6, 89)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(129, 17)
        Me.CheckBox1.TabIndex = 13
        Me.CheckBox1.Text = "Search system folders"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(30, 64)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(71, 17)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.Text = "Extension"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(30, 47)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(53, 17)
        Me.RadioButton2.TabIndex = 11
        Me.RadioButton2.Text = "Name"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Image = CType(resources.GetObject("Label9.Image"), System.Drawing.Image)
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(3, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 21)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Sort By"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(30, 28)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(48, 17)
        Me.RadioButton1.TabIndex = 9
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Date"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ImageListFrames
        '
        Me.ImageListFrames.ImageStream = CType(resources.GetObject("ImageListFrames.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListFrames.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListFrames.Images.SetKeyName(0, "XPOL213.ico")
        Me.ImageListFrames.Images.SetKeyName(1, "XPOL24.ico")
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.PictureBoxDragMe)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.ListBox1)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.ZalvevikExplorerBarMCDO)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(773, 407)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Multi-Column/Drag and Drop"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label38.Location = New System.Drawing.Point(274, 104)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(441, 29)
        Me.Label38.TabIndex = 47
        Me.Label38.Text = "The zalvevikExplorerBar supports dragging and dropping of objects into and out of the " & _
            "control."
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label37.Location = New System.Drawing.Point(274, 363)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(383, 18)
        Me.Label37.TabIndex = 46
        Me.Label37.Text = "Drag the image above into the zalvevikExplorerBar to the left."
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBoxDragMe
        '
        Me.PictureBoxDragMe.Image = CType(resources.GetObject("PictureBoxDragMe.Image"), System.Drawing.Image)
        Me.PictureBoxDragMe.Location = New System.Drawing.Point(333, 298)
        Me.PictureBoxDragMe.Name = "PictureBoxDragMe"
        Me.PictureBoxDragMe.Size = New System.Drawing.Size(64, 64)
        Me.PictureBoxDragMe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxDragMe.TabIndex = 45
        Me.PictureBoxDragMe.TabStop = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label10.Location = New System.Drawing.Point(274, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(441, 59)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'ListBox1
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 14
        Me.ListBox1.Location = New System.Drawing.Point(526, 173)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(172, 172)
        Me.ListBox1.TabIndex = 43
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label8.Location = New System.Drawing.Point(274, 155)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(347, 16)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Drag an Item from the zalvevikExplorerBar into the List below."
        '
        'ZalvevikExplorerBarMCDO
        '
        Me.ZalvevikExplorerBarMCDO.AllowDrop = True
        Me.ZalvevikExplorerBarMCDO.ArrowAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ZalvevikExplorerBarMCDO.ArrowStyle = Zalvevik.WinControl.ExplorerBar.enumArrowStyle.Dark
        Me.ZalvevikExplorerBarMCDO.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerBarMCDO.BackColorTo = System.Drawing.Color.LightSteelBlue
        Me.ZalvevikExplorerBarMCDO.BackFillType = Zalvevik.enumFillType.HorizontalGradient
        Me.ZalvevikExplorerBarMCDO.BorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ZalvevikExplorerBarMCDO.BorderType = Zalvevik.enumBorderType.Solid
        Me.ZalvevikExplorerBarMCDO.ControlType = Zalvevik.WinControl.ExplorerBar.enumControlType.MultiColumn
        Me.ZalvevikExplorerBarMCDO.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ItemFont = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarMCDO.ItemFontOver = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarMCDO.ItemForeColor = System.Drawing.SystemColors.ControlText
        Me.ZalvevikExplorerBarMCDO.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ItemImages = Me.ImageListMCDO
        Me.ZalvevikExplorerBarMCDO.ItemTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ZalvevikExplorerBarMCDO.ListBackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarMCDO.ListBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ListBackColorOverTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ListBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ListBackColorSelectTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ListBackColorTo = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBarMCDO.ListBorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ZalvevikExplorerBarMCDO.ListBorderType = Zalvevik.enumBorderType.Solid
        Me.ZalvevikExplorerBarMCDO.ListFillType = Zalvevik.enumFillType.VerticalCenterGradient
        Me.ZalvevikExplorerBarMCDO.ListFont = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarMCDO.ListFontOver = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBarMCDO.ListForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.ZalvevikExplorerBarMCDO.ListForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ListForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.ListHeight = 24
        Me.ZalvevikExplorerBarMCDO.ListImageOffset = New System.Drawing.Point(2, 0)
        Me.ZalvevikExplorerBarMCDO.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.Location = New System.Drawing.Point(14, 14)
        Me.ZalvevikExplorerBarMCDO.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMCDO.MultiColumns = True
        Me.ZalvevikExplorerBarMCDO.Name = "ZalvevikExplorerBarMCDO"
        Me.ZalvevikExplorerBarMCDO.NavButtonBackColor = System.Drawing.SystemColors.ButtonFace
        Me.ZalvevikExplorerBarMCDO.NavButtonBackColorTo = System.Drawing.Color.LightSteelBlue
        Me.ZalvevikExplorerBarMCDO.NavButtonBorderColor = System.Drawing.SystemColors.ControlDark
        Me.ZalvevikExplorerBarMCDO.NavButtonBorderType = Zalvevik.enumBorderType.Thin3D
        Me.ZalvevikExplorerBarMCDO.NavButtonFillType = Zalvevik.enumFillType.HorizontalGradient
        Me.ZalvevikExplorerBarMCDO.NavButtonSize = 17
        Me.ZalvevikExplorerBarMCDO.Size = New System.Drawing.Size(243, 369)
        Me.ZalvevikExplorerBarMCDO.TabIndex = 2
        Me.ZalvevikExplorerBarMCDO.WordWrap = True
        '
        'ImageListMCDO
        '
        Me.ImageListMCDO.ImageStream = CType(resources.GetObject("ImageListMCDO.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMCDO.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListMCDO.Images.SetKeyName(0, "lb_process.ico")
        Me.ImageListMCDO.Images.SetKeyName(1, "lb_decision.ico")
        Me.ImageListMCDO.Images.SetKeyName(2, "lb_document.ico")
        Me.ImageListMCDO.Images.SetKeyName(3, "lb_data.ico")
        Me.ImageListMCDO.Images.SetKeyName(4, "lb_predefined.ico")
        Me.ImageListMCDO.Images.SetKeyName(5, "lb_stored.ico")
        Me.ImageListMCDO.Images.SetKeyName(6, "lb_entity.ico")
        Me.ImageListMCDO.Images.SetKeyName(7, "lb_entity2.ico")
        Me.ImageListMCDO.Images.SetKeyName(8, "lb_database.ico")
        Me.ImageListMCDO.Images.SetKeyName(9, "lb_value.ico")
        Me.ImageListMCDO.Images.SetKeyName(10, "toolbox.ico")
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label49)
        Me.TabPage5.Controls.Add(Me.Label48)
        Me.TabPage5.Controls.Add(Me.PictureBox4)
        Me.TabPage5.Controls.Add(Me.PictureBox3)
        Me.TabPage5.Controls.Add(Me.Label47)
        Me.TabPage5.Controls.Add(Me.Label45)
        Me.TabPage5.Controls.Add(Me.Label46)
        Me.TabPage5.Controls.Add(Me.Label44)
        Me.TabPage5.Controls.Add(Me.Label43)
        Me.TabPage5.Controls.Add(Me.Label42)
        Me.TabPage5.Controls.Add(Me.Label41)
        Me.TabPage5.Controls.Add(Me.Label40)
        Me.TabPage5.Controls.Add(Me.PictureBox2)
        Me.TabPage5.Controls.Add(Me.Label39)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.ZalvevikExplorerBarMasking)
        Me.TabPage5.Controls.Add(Me.picPiece4)
        Me.TabPage5.Controls.Add(Me.picPiece3)
        Me.TabPage5.Controls.Add(Me.picPiece2)
        Me.TabPage5.Controls.Add(Me.picPiece1)
        Me.TabPage5.Controls.Add(Me.picBot)
        Me.TabPage5.Controls.Add(Me.picTop)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(773, 407)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Masking/Skins"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Magenta
        Me.Label49.Font = New System.Drawing.Font("Lucida Sans", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(675, 184)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(36, 34)
        Me.Label49.TabIndex = 58
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label48.Location = New System.Drawing.Point(590, 194)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(73, 15)
        Me.Label48.TabIndex = 57
        Me.Label48.Text = "Mask Color"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.ScrollArrowDown
        Me.PictureBox4.Location = New System.Drawing.Point(459, 238)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(13, 7)
        Me.PictureBox4.TabIndex = 56
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.ScrollArrowUp
        Me.PictureBox3.Location = New System.Drawing.Point(421, 238)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(13, 7)
        Me.PictureBox3.TabIndex = 55
        Me.PictureBox3.TabStop = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label47.Location = New System.Drawing.Point(234, 235)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(174, 15)
        Me.Label47.TabIndex = 54
        Me.Label47.Text = "Arrow Up and Down Images"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label45.Location = New System.Drawing.Point(249, 388)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(159, 15)
        Me.Label45.TabIndex = 53
        Me.Label45.Text = "Item 4 Background Image"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label46.Location = New System.Drawing.Point(249, 361)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(159, 15)
        Me.Label46.TabIndex = 52
        Me.Label46.Text = "Item 3 Background Image"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label44.Location = New System.Drawing.Point(249, 335)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(159, 15)
        Me.Label44.TabIndex = 51
        Me.Label44.Text = "Item 2 Background Image"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label43.Location = New System.Drawing.Point(249, 309)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(159, 15)
        Me.Label43.TabIndex = 50
        Me.Label43.Text = "Item 1 Background Image"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label42.Location = New System.Drawing.Point(298, 283)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(110, 15)
        Me.Label42.TabIndex = 49
        Me.Label42.Text = "List Footer Image"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label41.Location = New System.Drawing.Point(295, 257)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(113, 15)
        Me.Label41.TabIndex = 48
        Me.Label41.Text = "List Header Image"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label40.Location = New System.Drawing.Point(243, 194)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(165, 15)
        Me.Label40.TabIndex = 47
        Me.Label40.Text = "Control BackGround Image"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.ScrollBackground
        Me.PictureBox2.Location = New System.Drawing.Point(421, 175)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(160, 55)
        Me.PictureBox2.TabIndex = 43
        Me.PictureBox2.TabStop = False
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label39.Location = New System.Drawing.Point(207, 143)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(491, 29)
        Me.Label39.TabIndex = 42
        Me.Label39.Text = "NOTE: Support for custom images in the list and items is only available if the Co" & _
            "ntrolType property is set to ""Explorer""."
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Label11.Location = New System.Drawing.Point(206, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(491, 131)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = resources.GetString("Label11.Text")
        '
        'ZalvevikExplorerBarMasking
        '
        Me.ZalvevikExplorerBarMasking.ArrowDown = My.Resources.Resources.ScrollArrowDown
        Me.ZalvevikExplorerBarMasking.ArrowUp = My.Resources.Resources.ScrollArrowUp
        Me.ZalvevikExplorerBarMasking.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.BackgroundImage = My.Resources.Resources.ScrollBackground
        Me.ZalvevikExplorerBarMasking.Dock = System.Windows.Forms.DockStyle.Left
        Me.ZalvevikExplorerBarMasking.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListBackColorOverTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListBackColorSelectTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerBarMasking.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBarMasking.Name = "ZalvevikExplorerBarMasking"
        Me.ZalvevikExplorerBarMasking.Size = New System.Drawing.Size(176, 407)
        Me.ZalvevikExplorerBarMasking.TabIndex = 12
        '
        'picPiece4
        '
        Me.picPiece4.BackColor = System.Drawing.Color.Magenta
        Me.picPiece4.Image = My.Resources.Resources.ScrollPiece4
        Me.picPiece4.Location = New System.Drawing.Point(421, 385)
        Me.picPiece4.Name = "picPiece4"
        Me.picPiece4.Size = New System.Drawing.Size(160, 20)
        Me.picPiece4.TabIndex = 11
        Me.picPiece4.TabStop = False
        '
        'picPiece3
        '
        Me.picPiece3.BackColor = System.Drawing.Color.Magenta
        Me.picPiece3.Image = My.Resources.Resources.ScrollPiece3
        Me.picPiece3.Location = New System.Drawing.Point(421, 359)
        Me.picPiece3.Name = "picPiece3"
        Me.picPiece3.Size = New System.Drawing.Size(160, 20)
        Me.picPiece3.TabIndex = 10
        Me.picPiece3.TabStop = False
        '
        'picPiece2
        '
        Me.picPiece2.BackColor = System.Drawing.Color.Magenta
        Me.picPiece2.Image = My.Resources.Resources.ScrollPiece2
        Me.picPiece2.Location = New System.Drawing.Point(421, 333)
        Me.picPiece2.Name = "picPiece2"
        Me.picPiece2.Size = New System.Drawing.Size(160, 20)
        Me.picPiece2.TabIndex = 9
        Me.picPiece2.TabStop = False
        '
        'picPiece1
        '
        Me.picPiece1.BackColor = System.Drawing.Color.Magenta
        Me.picPiece1.Image = My.Resources.Resources.ScrollPiece1
        Me.picPiece1.Location = New System.Drawing.Point(421, 306)
        Me.picPiece1.Name = "picPiece1"
        Me.picPiece1.Size = New System.Drawing.Size(160, 20)
        Me.picPiece1.TabIndex = 8
        Me.picPiece1.TabStop = False
        '
        'picBot
        '
        Me.picBot.BackColor = System.Drawing.Color.Magenta
        Me.picBot.Image = My.Resources.Resources.ScrollBot
        Me.picBot.Location = New System.Drawing.Point(421, 280)
        Me.picBot.Name = "picBot"
        Me.picBot.Size = New System.Drawing.Size(160, 20)
        Me.picBot.TabIndex = 7
        Me.picBot.TabStop = False
        '
        'picTop
        '
        Me.picTop.BackColor = System.Drawing.Color.Magenta
        Me.picTop.Image = My.Resources.Resources.ScrollTop
        Me.picTop.Location = New System.Drawing.Point(421, 254)
        Me.picTop.Name = "picTop"
        Me.picTop.Size = New System.Drawing.Size(160, 20)
        Me.picTop.TabIndex = 2
        Me.picTop.TabStop = False
        '
        'ImageListControlPanelL
        '
        Me.ImageListControlPanelL.ImageStream = CType(resources.GetObject("ImageListControlPanelL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListControlPanelL.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListControlPanelL.Images.SetKeyName(0, "")
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Lucida Sans", 8.25!)
        Me.btnClose.Location = New System.Drawing.Point(711, 535)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(69, 20)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnFeatures
        '
        Me.btnFeatures.Font = New System.Drawing.Font("Lucida Sans", 8.25!)
        Me.btnFeatures.Location = New System.Drawing.Point(633, 535)
        Me.btnFeatures.Name = "btnFeatures"
        Me.btnFeatures.Size = New System.Drawing.Size(69, 20)
        Me.btnFeatures.TabIndex = 10
        Me.btnFeatures.Text = "Features"
        Me.btnFeatures.UseVisualStyleBackColor = True
        '
        'imgItemsSmall
        '
        Me.imgItemsSmall.ImageStream = CType(resources.GetObject("imgItemsSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgItemsSmall.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgItemsSmall.Images.SetKeyName(0, "")
        Me.imgItemsSmall.Images.SetKeyName(1, "")
        Me.imgItemsSmall.Images.SetKeyName(2, "")
        Me.imgItemsSmall.Images.SetKeyName(3, "")
        Me.imgItemsSmall.Images.SetKeyName(4, "")
        Me.imgItemsSmall.Images.SetKeyName(5, "tb_Button.bmp")
        Me.imgItemsSmall.Images.SetKeyName(6, "tb_Check.bmp")
        Me.imgItemsSmall.Images.SetKeyName(7, "tb_CheckList.bmp")
        Me.imgItemsSmall.Images.SetKeyName(8, "tb_Combo.bmp")
        Me.imgItemsSmall.Images.SetKeyName(9, "tb_DateTime.bmp")
        Me.imgItemsSmall.Images.SetKeyName(10, "DisplaySmall.bmp")
        Me.imgItemsSmall.Images.SetKeyName(11, "UpdateSmall.BMP")
        '
        'imgItemsLarge
        '
        Me.imgItemsLarge.ImageStream = CType(resources.GetObject("imgItemsLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgItemsLarge.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgItemsLarge.Images.SetKeyName(0, "Calendar32.bmp")
        Me.imgItemsLarge.Images.SetKeyName(1, "Contacts32.bmp")
        Me.imgItemsLarge.Images.SetKeyName(2, "Mail32.bmp")
        Me.imgItemsLarge.Images.SetKeyName(3, "Tasks32.bmp")
        Me.imgItemsLarge.Images.SetKeyName(4, "Items32.bmp")
        Me.imgItemsLarge.Images.SetKeyName(5, "tb_ButtonLarge.bmp")
        Me.imgItemsLarge.Images.SetKeyName(6, "tb_CheckLarge.bmp")
        Me.imgItemsLarge.Images.SetKeyName(7, "tb_CheckListLarge.bmp")
        Me.imgItemsLarge.Images.SetKeyName(8, "tb_ComboLarge.bmp")
        Me.imgItemsLarge.Images.SetKeyName(9, "tb_DateTimeLarge.bmp")
        Me.imgItemsLarge.Images.SetKeyName(10, "DisplayLarge.bmp")
        Me.imgItemsLarge.Images.SetKeyName(11, "UpdateLarge.BMP")
        '
        'imgListLarge
        '
        Me.imgListLarge.ImageStream = CType(resources.GetObject("imgListLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListLarge.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgListLarge.Images.SetKeyName(0, "contacts.ico")
        Me.imgListLarge.Images.SetKeyName(1, "toolbox.ico")
        Me.imgListLarge.Images.SetKeyName(2, "FolderLarge.BMP")
        '
        'imgListSmall
        '
        Me.imgListSmall.ImageStream = CType(resources.GetObject("imgListSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListSmall.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgListSmall.Images.SetKeyName(0, "ItemsSmall.BMP")
        Me.imgListSmall.Images.SetKeyName(1, "ToolSmall.BMP")
        Me.imgListSmall.Images.SetKeyName(2, "FolderSmall.bmp")
        '
        'imgEmpty
        '
        Me.imgEmpty.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgEmpty.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgEmpty.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageListMask
        '
        Me.ImageListMask.ImageStream = CType(resources.GetObject("ImageListMask.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMask.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListMask.Images.SetKeyName(0, "Title_Rules.bmp")
        Me.ImageListMask.Images.SetKeyName(1, "Title_Options.bmp")
        Me.ImageListMask.Images.SetKeyName(2, "Title_Help.bmp")
        '
        'ToolTipOL
        '
        Me.ToolTipOL.AutoPopDelay = 5000
        Me.ToolTipOL.InitialDelay = 500
        Me.ToolTipOL.ReshowDelay = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(522, 337)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 45
        Me.PictureBox1.TabStop = False
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Lucida Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(274, 15)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(342, 94)
        Me.Label35.TabIndex = 44
        Me.Label35.Text = resources.GetString("Label35.Text")
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListBox2
        '
        Me.ListBox2.AllowDrop = True
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(475, 136)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(172, 173)
        Me.ListBox2.TabIndex = 43
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(274, 177)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(170, 33)
        Me.Label36.TabIndex = 42
        Me.Label36.Text = "Drag an Item from the zalvevikExplorerBar into the List"
        '
        'ZalvevikExplorerBar1
        '
        Me.ZalvevikExplorerBar1.AllowDrop = True
        Me.ZalvevikExplorerBar1.ArrowAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ZalvevikExplorerBar1.ArrowStyle = Zalvevik.WinControl.ExplorerBar.enumArrowStyle.Dark
        Me.ZalvevikExplorerBar1.BackColor = System.Drawing.Color.White
        Me.ZalvevikExplorerBar1.BackColorTo = System.Drawing.Color.LightSteelBlue
        Me.ZalvevikExplorerBar1.BackFillType = Zalvevik.enumFillType.HorizontalGradient
        Me.ZalvevikExplorerBar1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ZalvevikExplorerBar1.BorderType = Zalvevik.enumBorderType.Solid
        Me.ZalvevikExplorerBar1.ControlType = Zalvevik.WinControl.ExplorerBar.enumControlType.MultiColumn
        Me.ZalvevikExplorerBar1.ItemBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ItemBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ItemBorderColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ItemFont = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBar1.ItemFontOver = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBar1.ItemForeColor = System.Drawing.SystemColors.ControlText
        Me.ZalvevikExplorerBar1.ItemForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ItemForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ItemImages = Me.ImageListMCDO
        Me.ZalvevikExplorerBar1.ItemTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ZalvevikExplorerBar1.ListBackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBar1.ListBackColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ListBackColorOverTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ListBackColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ListBackColorSelectTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ListBackColorTo = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerBar1.ListBorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ZalvevikExplorerBar1.ListBorderType = Zalvevik.enumBorderType.Solid
        Me.ZalvevikExplorerBar1.ListFillType = Zalvevik.enumFillType.VerticalCenterGradient
        Me.ZalvevikExplorerBar1.ListFont = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBar1.ListFontOver = New System.Drawing.Font("Lucida Sans", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZalvevikExplorerBar1.ListForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.ZalvevikExplorerBar1.ListForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ListForeColorSelect = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.ListHeight = 24
        Me.ZalvevikExplorerBar1.ListImageOffset = New System.Drawing.Point(2, 0)
        Me.ZalvevikExplorerBar1.ListOutlineColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.Location = New System.Drawing.Point(14, 15)
        Me.ZalvevikExplorerBar1.MaskColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerBar1.MultiColumns = True
        Me.ZalvevikExplorerBar1.Name = "ZalvevikExplorerBar1"
        Me.ZalvevikExplorerBar1.NavButtonBackColor = System.Drawing.SystemColors.ButtonFace
        Me.ZalvevikExplorerBar1.NavButtonBackColorTo = System.Drawing.Color.LightSteelBlue
        Me.ZalvevikExplorerBar1.NavButtonBorderColor = System.Drawing.SystemColors.ControlDark
        Me.ZalvevikExplorerBar1.NavButtonBorderType = Zalvevik.enumBorderType.Thin3D
        Me.ZalvevikExplorerBar1.NavButtonFillType = Zalvevik.enumFillType.HorizontalGradient
        Me.ZalvevikExplorerBar1.NavButtonSize = 17
        Me.ZalvevikExplorerBar1.Size = New System.Drawing.Size(243, 395)
        Me.ZalvevikExplorerBar1.TabIndex = 2
        Me.ZalvevikExplorerBar1.WordWrap = True
        '
        'ZalvevikExplorerList9
        '
        Me.ZalvevikExplorerList9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList9.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList9.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList9.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList9.ImageIndex = 0
        Me.ZalvevikExplorerList9.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList9.Name = "ZalvevikExplorerList9"
        Me.ZalvevikExplorerList9.Panel = True
        Me.ZalvevikExplorerList9.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList9.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList9.TabIndex = 11
        Me.ZalvevikExplorerList9.Title = "Mail"
        '
        'ZalvevikExplorerList13
        '
        Me.ZalvevikExplorerList13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList13.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList13.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList13.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList13.ImageIndex = 1
        Me.ZalvevikExplorerList13.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList13.Name = "ZalvevikExplorerList13"
        Me.ZalvevikExplorerList13.Panel = True
        Me.ZalvevikExplorerList13.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList13.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList13.TabIndex = 12
        Me.ZalvevikExplorerList13.Title = "Calendar"
        '
        'ZalvevikExplorerList14
        '
        Me.ZalvevikExplorerList14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList14.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList14.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList14.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList14.ImageIndex = 2
        Me.ZalvevikExplorerList14.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList14.Name = "ZalvevikExplorerList14"
        Me.ZalvevikExplorerList14.Panel = True
        Me.ZalvevikExplorerList14.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList14.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList14.TabIndex = 13
        Me.ZalvevikExplorerList14.Title = "Contacts"
        '
        'ZalvevikExplorerList15
        '
        Me.ZalvevikExplorerList15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList15.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList15.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList15.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList15.ImageIndex = 3
        Me.ZalvevikExplorerList15.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList15.Name = "ZalvevikExplorerList15"
        Me.ZalvevikExplorerList15.Panel = True
        Me.ZalvevikExplorerList15.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList15.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList15.TabIndex = 14
        Me.ZalvevikExplorerList15.Title = "Tasks"
        '
        'ZalvevikExplorerList16
        '
        Me.ZalvevikExplorerList16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList16.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList16.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList16.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList16.ImageIndex = 4
        Me.ZalvevikExplorerList16.Location = New System.Drawing.Point(1, 1)
        Me.ZalvevikExplorerList16.Name = "ZalvevikExplorerList16"
        Me.ZalvevikExplorerList16.Panel = True
        Me.ZalvevikExplorerList16.Size = New System.Drawing.Size(212, 192)
        Me.ZalvevikExplorerList16.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList16.TabIndex = 15
        Me.ZalvevikExplorerList16.Title = "Notes"
        '
        'ZalvevikExplorerList17
        '
        Me.ZalvevikExplorerList17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList17.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList17.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList17.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList17.ImageIndex = 5
        Me.ZalvevikExplorerList17.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList17.Name = "ZalvevikExplorerList17"
        Me.ZalvevikExplorerList17.Panel = True
        Me.ZalvevikExplorerList17.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList17.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList17.TabIndex = 16
        Me.ZalvevikExplorerList17.Title = "Folder List"
        '
        'ZalvevikExplorerList18
        '
        Me.ZalvevikExplorerList18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ZalvevikExplorerList18.BackColorTo = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList18.ForeColor = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList18.ForeColorOver = System.Drawing.Color.Empty
        Me.ZalvevikExplorerList18.ImageIndex = 6
        Me.ZalvevikExplorerList18.Location = New System.Drawing.Point(0, 0)
        Me.ZalvevikExplorerList18.Name = "ZalvevikExplorerList18"
        Me.ZalvevikExplorerList18.Panel = True
        Me.ZalvevikExplorerList18.Size = New System.Drawing.Size(1, 1)
        Me.ZalvevikExplorerList18.State = Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList.enumState.Collapsed
        Me.ZalvevikExplorerList18.TabIndex = 17
        Me.ZalvevikExplorerList18.Title = "Shortcuts"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnFeatures)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Lucida Sans", 8.25!)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Component Toolbox for .NET - zalvevikExplorerBar.dll demo"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ZalvevikExplorerBarIntroOL.ResumeLayout(False)
        Me.ZalvevikExplorerList5.ResumeLayout(False)
        Me.ZalvevikExplorerList6.ResumeLayout(False)
        Me.ZalvevikExplorerList6.PerformLayout()
        Me.ZalvevikExplorerList7.ResumeLayout(False)
        Me.ZalvevikExplorerList7.PerformLayout()
        Me.ZalvevikExplorerList8.ResumeLayout(False)
        Me.ZalvevikExplorerList8.PerformLayout()
        Me.ZalvevikExplorerList10.ResumeLayout(False)
        Me.ZalvevikExplorerList10.PerformLayout()
        Me.ZalvevikExplorerList11.ResumeLayout(False)
        Me.ZalvevikExplorerList11.PerformLayout()
        Me.ZalvevikExplorerList12.ResumeLayout(False)
        Me.ZalvevikExplorerList12.PerformLayout()
        Me.ZalvevikExplorerBarIntroCP.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.ZalvevikExplorerBarFrames.ResumeLayout(False)
        Me.ZalvevikExplorerList1.ResumeLayout(False)
        Me.ZalvevikExplorerList1.PerformLayout()
        Me.ZalvevikExplorerList2.ResumeLayout(False)
        Me.ZalvevikExplorerList2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PictureBoxDragMe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPiece4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPiece3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPiece2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPiece1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnFeatures As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optExpSidebar As System.Windows.Forms.RadioButton
    Friend WithEvents optExplNav As System.Windows.Forms.RadioButton
    Friend WithEvents optExplTool As System.Windows.Forms.RadioButton
    Friend WithEvents optExpOlive As System.Windows.Forms.RadioButton
    Friend WithEvents optExpBlue As System.Windows.Forms.RadioButton
    Friend WithEvents imgItemsSmall As System.Windows.Forms.ImageList
    Friend WithEvents imgItemsLarge As System.Windows.Forms.ImageList
    Friend WithEvents imgListLarge As System.Windows.Forms.ImageList
    Friend WithEvents imgListSmall As System.Windows.Forms.ImageList
    Friend WithEvents imgEmpty As System.Windows.Forms.ImageList
    Friend WithEvents ZalvevikExplorerBarStyles As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ZalvevikExplorerBarFrames As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
    Friend WithEvents ZalvevikExplorerList1 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikExplorerList2 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ZalvevikExplorerBarMCDO As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ImageListMCDO As System.Windows.Forms.ImageList
    Friend WithEvents ImageListMask As System.Windows.Forms.ImageList
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents picTop As System.Windows.Forms.PictureBox
    Friend WithEvents ZalvevikExplorerBarMasking As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
    Friend WithEvents picPiece4 As System.Windows.Forms.PictureBox
    Friend WithEvents picPiece3 As System.Windows.Forms.PictureBox
    Friend WithEvents picPiece2 As System.Windows.Forms.PictureBox
    Friend WithEvents picPiece1 As System.Windows.Forms.PictureBox
    Friend WithEvents picBot As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikExplorerBarIntroCP As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
    Friend WithEvents ZalvevikExplorerList3 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ZalvevikExplorerList4 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ImageListControlPanelL As System.Windows.Forms.ImageList
    Friend WithEvents ImageListControlPanelS As System.Windows.Forms.ImageList
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikExplorerList5 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents ImageListOL20 As System.Windows.Forms.ImageList
    Friend WithEvents ZalvevikExplorerList6 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikExplorerList7 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents ZalvevikExplorerList8 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents ZalvevikExplorerList10 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents ZalvevikExplorerList11 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents ZalvevikExplorerList12 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerList
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TreeView3 As System.Windows.Forms.TreeView
    Friend WithEvents ImageListOL24 As System.Windows.Forms.ImageList
    Friend WithEvents ImageListOL26 As System.Windows.Forms.ImageList
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ImageListFrames As System.Windows.Forms.ImageList
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ZalvevikExplorerBar1 As Zalvevik.WinControl.ExplorerBar.zalvevikExplorerBar
End Class
