Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvWallPapers As MyListView
    Friend WithEvents cbListViewCombo As System.Windows.Forms.ComboBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents dialogWallPapers As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NotifyIconWallpaper As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuWallpaper As System.Windows.Forms.ContextMenu
    Friend WithEvents miShow As System.Windows.Forms.MenuItem
    Friend WithEvents miExit As System.Windows.Forms.MenuItem
    Friend WithEvents imlIcons As System.Windows.Forms.ImageList
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.dialogWallPapers = New System.Windows.Forms.OpenFileDialog
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.NotifyIconWallpaper = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuWallpaper = New System.Windows.Forms.ContextMenu
        Me.miShow = New System.Windows.Forms.MenuItem
        Me.miExit = New System.Windows.Forms.MenuItem
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnSet = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnOptions = New System.Windows.Forms.Button
        Me.cbListViewCombo = New System.Windows.Forms.ComboBox
        Me.lvWallPapers = New MyListView
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlIcons
        '
        Me.imlIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'NotifyIconWallpaper
        '
        Me.NotifyIconWallpaper.ContextMenu = Me.ContextMenuWallpaper
        Me.NotifyIconWallpaper.Text = "Wallpaper Manager"
        '
        'ContextMenuWallpaper
        '
        Me.ContextMenuWallpaper.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miShow, Me.miExit})
        '
        'miShow
        '
        Me.miShow.Index = 0
        Me.miShow.Text = "Show"
        '
        'miExit
        '
        Me.miExit.Index = 1
        Me.miExit.Text = "Exit"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImage = CType(resources.GetObject("GroupBox2.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.picPreview)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.btnSet)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.BlanchedAlmond
        Me.GroupBox2.Location = New System.Drawing.Point(603, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(358, 306)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'btnSet
        '
        Me.btnSet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSet.Location = New System.Drawing.Point(100, 254)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(174, 42)
        Me.btnSet.TabIndex = 12
        Me.btnSet.Text = "Set"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(339, 230)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'picPreview
        '
        Me.picPreview.BackColor = System.Drawing.Color.Transparent
        Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPreview.Location = New System.Drawing.Point(25, 36)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(300, 194)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPreview.TabIndex = 2
        Me.picPreview.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(49, 95)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(265, 54)
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.BackgroundImage = CType(resources.GetObject("GroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox1.Controls.Add(Me.lvWallPapers)
        Me.GroupBox1.Controls.Add(Me.cbListViewCombo)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.btnOptions)
        Me.GroupBox1.Controls.Add(Me.btnRemove)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(585, 282)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'btnRemove
        '
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(391, 248)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(188, 31)
        Me.btnRemove.TabIndex = 10
        Me.btnRemove.Text = "Remove An Image "
        '
        'btnAdd
        '
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(6, 248)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(156, 31)
        Me.btnAdd.TabIndex = 9
        Me.btnAdd.Text = "Add an Image  "
        '
        'btnOptions
        '
        Me.btnOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptions.Location = New System.Drawing.Point(198, 248)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(156, 31)
        Me.btnOptions.TabIndex = 15
        Me.btnOptions.Text = "Options"
        '
        'cbListViewCombo
        '
        Me.cbListViewCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbListViewCombo.Location = New System.Drawing.Point(122, 54)
        Me.cbListViewCombo.Name = "cbListViewCombo"
        Me.cbListViewCombo.Size = New System.Drawing.Size(88, 26)
        Me.cbListViewCombo.TabIndex = 14
        Me.cbListViewCombo.Visible = False
        '
        'lvWallPapers
        '
        Me.lvWallPapers.FullRowSelect = True
        Me.lvWallPapers.Location = New System.Drawing.Point(6, 18)
        Me.lvWallPapers.Name = "lvWallPapers"
        Me.lvWallPapers.Size = New System.Drawing.Size(573, 224)
        Me.lvWallPapers.SmallImageList = Me.imlIcons
        Me.lvWallPapers.TabIndex = 13
        Me.lvWallPapers.UseCompatibleStateImageBehavior = False
        Me.lvWallPapers.View = System.Windows.Forms.View.Details
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(973, 309)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ultimate Tool 2010 Professional Edition - Wallpaper Manager"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
