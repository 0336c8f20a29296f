<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form19
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form19))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ledtDBIapplication = New System.Windows.Forms.TextBox
        Me.ledtDBIvbruntime = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ledtZALVEVIKFiles = New System.Windows.Forms.TextBox
        Me.cbtnCancel = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.cbtnBack = New System.Windows.Forms.Button
        Me.cbtnNext = New System.Windows.Forms.Button
        Me.lblCurrentStatus = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(22, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(161, 16)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "ZALVEVIK Vision Application :"
        '
        'ledtDBIapplication
        '
        Me.ledtDBIapplication.Location = New System.Drawing.Point(48, 42)
        Me.ledtDBIapplication.Name = "ledtDBIapplication"
        Me.ledtDBIapplication.Size = New System.Drawing.Size(461, 20)
        Me.ledtDBIapplication.TabIndex = 1
        Me.ledtDBIapplication.Text = "#"
        '
        'ledtDBIvbruntime
        '
        Me.ledtDBIvbruntime.Location = New System.Drawing.Point(48, 121)
        Me.ledtDBIvbruntime.Name = "ledtDBIvbruntime"
        Me.ledtDBIvbruntime.Size = New System.Drawing.Size(461, 20)
        Me.ledtDBIvbruntime.TabIndex = 3
        Me.ledtDBIvbruntime.Text = "#"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Location = New System.Drawing.Point(21, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(520, 1)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.GroupBox2.Location = New System.Drawing.Point(20, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(520, 1)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(-2, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(564, 1)
        Me.Panel1.TabIndex = 22
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.ForeColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1, 362)
        Me.Panel2.TabIndex = 23
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.ForeColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(-2, 304)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(564, 1)
        Me.Panel3.TabIndex = 25
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.ForeColor = System.Drawing.Color.Black
        Me.Panel4.Location = New System.Drawing.Point(565, 4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1, 361)
        Me.Panel4.TabIndex = 24
        '
        'ledtZALVEVIKFiles
        '
        Me.ledtZALVEVIKFiles.Location = New System.Drawing.Point(48, 200)
        Me.ledtZALVEVIKFiles.Name = "ledtZALVEVIKFiles"
        Me.ledtZALVEVIKFiles.Size = New System.Drawing.Size(461, 20)
        Me.ledtZALVEVIKFiles.TabIndex = 4
        Me.ledtZALVEVIKFiles.Text = "#"
        '
        'cbtnCancel
        '
        Me.cbtnCancel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbtnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbtnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbtnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbtnCancel.Location = New System.Drawing.Point(474, 326)
        Me.cbtnCancel.Name = "cbtnCancel"
        Me.cbtnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbtnCancel.Size = New System.Drawing.Size(76, 23)
        Me.cbtnCancel.TabIndex = 1
        Me.cbtnCancel.Text = "Cancel"
        Me.cbtnCancel.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.ForeColor = System.Drawing.Color.Black
        Me.Panel5.Location = New System.Drawing.Point(2, 334)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(562, 1)
        Me.Panel5.TabIndex = 26
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.ForeColor = System.Drawing.Color.Black
        Me.Panel6.Location = New System.Drawing.Point(4, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(562, 1)
        Me.Panel6.TabIndex = 27
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.ForeColor = System.Drawing.Color.Black
        Me.Panel7.Location = New System.Drawing.Point(1, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1, 361)
        Me.Panel7.TabIndex = 28
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.ForeColor = System.Drawing.Color.Black
        Me.Panel9.Location = New System.Drawing.Point(7, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(558, 3)
        Me.Panel9.TabIndex = 29
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Black
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.ForeColor = System.Drawing.Color.Black
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(2, 361)
        Me.Panel10.TabIndex = 31
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Black
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.ForeColor = System.Drawing.Color.Black
        Me.Panel11.Location = New System.Drawing.Point(-2, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(566, 2)
        Me.Panel11.TabIndex = 30
        '
        'cbtnBack
        '
        Me.cbtnBack.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbtnBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbtnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbtnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbtnBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbtnBack.Location = New System.Drawing.Point(300, 326)
        Me.cbtnBack.Name = "cbtnBack"
        Me.cbtnBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbtnBack.Size = New System.Drawing.Size(76, 23)
        Me.cbtnBack.TabIndex = 3
        Me.cbtnBack.Text = "Back"
        Me.cbtnBack.UseVisualStyleBackColor = False
        '
        'cbtnNext
        '
        Me.cbtnNext.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbtnNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbtnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbtnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbtnNext.Location = New System.Drawing.Point(387, 326)
        Me.cbtnNext.Name = "cbtnNext"
        Me.cbtnNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbtnNext.Size = New System.Drawing.Size(76, 23)
        Me.cbtnNext.TabIndex = 2
        Me.cbtnNext.Text = "Next"
        Me.cbtnNext.UseVisualStyleBackColor = False
        '
        'lblCurrentStatus
        '
        Me.lblCurrentStatus.AutoSize = True
        Me.lblCurrentStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentStatus.Location = New System.Drawing.Point(49, 282)
        Me.lblCurrentStatus.Name = "lblCurrentStatus"
        Me.lblCurrentStatus.Size = New System.Drawing.Size(26, 13)
        Me.lblCurrentStatus.TabIndex = 32
        Me.lblCurrentStatus.Text = "# / #"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(49, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Current File Status"
        '
        'Form19
        '
        Me.AcceptButton = Me.cbtnNext
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cbtnCancel
        Me.ClientSize = New System.Drawing.Size(560, 362)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCurrentStatus)
        Me.Controls.Add(Me.cbtnBack)
        Me.Controls.Add(Me.cbtnNext)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.cbtnCancel)
        Me.Controls.Add(Me.ledtZALVEVIKFiles)
        Me.Controls.Add(Me.ledtDBIvbruntime)
        Me.Controls.Add(Me.ledtDBIapplication)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form19"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " DBIvision Version 1.9.0 Installer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ledtDBIapplication As System.Windows.Forms.TextBox
    Public WithEvents ledtDBIvbruntime As System.Windows.Forms.TextBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents ledtZALVEVIKFiles As System.Windows.Forms.TextBox
    Public WithEvents cbtnCancel As System.Windows.Forms.Button
    Public WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents Panel9 As System.Windows.Forms.Panel
    Public WithEvents Panel10 As System.Windows.Forms.Panel
    Public WithEvents Panel11 As System.Windows.Forms.Panel
    Public WithEvents cbtnBack As System.Windows.Forms.Button
    Public WithEvents cbtnNext As System.Windows.Forms.Button
    Public WithEvents lblCurrentStatus As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
End Class
