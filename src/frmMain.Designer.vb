<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuSave = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.btnItemAdd = New System.Windows.Forms.Button()
        Me.btnItemRemove = New System.Windows.Forms.Button()
        Me.lvwItem = New System.Windows.Forms.ListView()
        Me.btnItemEdit = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuSave)
        Me.mainMenu1.MenuItems.Add(Me.mnuExit)
        '
        'mnuSave
        '
        Me.mnuSave.Text = "保存  "
        '
        'mnuExit
        '
        Me.mnuExit.Text = "退出  "
        '
        'btnItemAdd
        '
        Me.btnItemAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnItemAdd.ForeColor = System.Drawing.Color.Black
        Me.btnItemAdd.Location = New System.Drawing.Point(3, 160)
        Me.btnItemAdd.Name = "btnItemAdd"
        Me.btnItemAdd.Size = New System.Drawing.Size(47, 22)
        Me.btnItemAdd.TabIndex = 2
        Me.btnItemAdd.Text = "添加 "
        '
        'btnItemRemove
        '
        Me.btnItemRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnItemRemove.ForeColor = System.Drawing.Color.Black
        Me.btnItemRemove.Location = New System.Drawing.Point(112, 160)
        Me.btnItemRemove.Name = "btnItemRemove"
        Me.btnItemRemove.Size = New System.Drawing.Size(61, 22)
        Me.btnItemRemove.TabIndex = 3
        Me.btnItemRemove.Text = "移除    "
        '
        'lvwItem
        '
        Me.lvwItem.CheckBoxes = True
        Me.lvwItem.Location = New System.Drawing.Point(3, 3)
        Me.lvwItem.Name = "lvwItem"
        Me.lvwItem.Size = New System.Drawing.Size(234, 151)
        Me.lvwItem.TabIndex = 4
        Me.lvwItem.View = System.Windows.Forms.View.Details
        '
        'btnItemEdit
        '
        Me.btnItemEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnItemEdit.ForeColor = System.Drawing.Color.Black
        Me.btnItemEdit.Location = New System.Drawing.Point(56, 160)
        Me.btnItemEdit.Name = "btnItemEdit"
        Me.btnItemEdit.Size = New System.Drawing.Size(50, 22)
        Me.btnItemEdit.TabIndex = 5
        Me.btnItemEdit.Text = "编辑  "
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnHelp.ForeColor = System.Drawing.Color.Black
        Me.btnHelp.Location = New System.Drawing.Point(183, 160)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(54, 22)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "帮助  "
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnItemEdit)
        Me.Controls.Add(Me.lvwItem)
        Me.Controls.Add(Me.btnItemRemove)
        Me.Controls.Add(Me.btnItemAdd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.Name = "frmMain"
        Me.Text = "AutRotCon"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents btnItemAdd As System.Windows.Forms.Button
    Friend WithEvents btnItemRemove As System.Windows.Forms.Button
    Friend WithEvents lvwItem As System.Windows.Forms.ListView
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnItemEdit As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button

End Class
