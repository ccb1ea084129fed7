<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
  Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    'Do not remove method.
    If disposing AndAlso components IsNot Nothing Then components.Dispose()
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  Public WithEvents buttonCreateRestore As System.Windows.Forms.Button
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
    Me.buttonCreateRestore = New System.Windows.Forms.Button()
    Me.labelInstructions = New System.Windows.Forms.Label()
    Me.textBoxDescription = New System.Windows.Forms.TextBox()
    Me.labelDescription = New System.Windows.Forms.Label()
    Me.comboBoxRestoreType = New System.Windows.Forms.ComboBox()
    Me.labelRestoreType = New System.Windows.Forms.Label()
    Me.labelStatus = New System.Windows.Forms.Label()
    Me.pictureBoxRestorePoint = New System.Windows.Forms.PictureBox()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
    Me.Button2 = New System.Windows.Forms.Button()
    Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
    Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
    Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
    Me.Button1 = New System.Windows.Forms.Button()
    CType(Me.pictureBoxRestorePoint, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'buttonCreateRestore
    '
    Me.buttonCreateRestore.BackColor = System.Drawing.SystemColors.Control
    Me.buttonCreateRestore.Cursor = System.Windows.Forms.Cursors.Default
    Me.buttonCreateRestore.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.buttonCreateRestore.ForeColor = System.Drawing.SystemColors.ControlText
    Me.buttonCreateRestore.Location = New System.Drawing.Point(12, 134)
    Me.buttonCreateRestore.Name = "buttonCreateRestore"
    Me.buttonCreateRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.buttonCreateRestore.Size = New System.Drawing.Size(166, 33)
    Me.buttonCreateRestore.TabIndex = 0
    Me.buttonCreateRestore.Text = "Create Restore Point"
    Me.buttonCreateRestore.UseVisualStyleBackColor = True
    '
    'labelInstructions
    '
    Me.labelInstructions.BackColor = System.Drawing.Color.Transparent
    Me.labelInstructions.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelInstructions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.labelInstructions.Location = New System.Drawing.Point(29, 170)
    Me.labelInstructions.Name = "labelInstructions"
    Me.labelInstructions.Size = New System.Drawing.Size(643, 109)
    Me.labelInstructions.TabIndex = 2
    Me.labelInstructions.Text = resources.GetString("labelInstructions.Text")
    Me.labelInstructions.Visible = False
    '
    'textBoxDescription
    '
    Me.textBoxDescription.Location = New System.Drawing.Point(117, 20)
    Me.textBoxDescription.Name = "textBoxDescription"
    Me.textBoxDescription.Size = New System.Drawing.Size(336, 23)
    Me.textBoxDescription.TabIndex = 1
    Me.textBoxDescription.Text = "System Checkpoint"
    '
    'labelDescription
    '
    Me.labelDescription.AutoSize = True
    Me.labelDescription.BackColor = System.Drawing.Color.Transparent
    Me.labelDescription.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelDescription.Location = New System.Drawing.Point(8, 18)
    Me.labelDescription.Name = "labelDescription"
    Me.labelDescription.Size = New System.Drawing.Size(92, 21)
    Me.labelDescription.TabIndex = 4
    Me.labelDescription.Text = "Description:"
    '
    'comboBoxRestoreType
    '
    Me.comboBoxRestoreType.FormattingEnabled = True
    Me.comboBoxRestoreType.Location = New System.Drawing.Point(117, 61)
    Me.comboBoxRestoreType.Name = "comboBoxRestoreType"
    Me.comboBoxRestoreType.Size = New System.Drawing.Size(184, 23)
    Me.comboBoxRestoreType.TabIndex = 2
    '
    'labelRestoreType
    '
    Me.labelRestoreType.AutoSize = True
    Me.labelRestoreType.BackColor = System.Drawing.Color.Transparent
    Me.labelRestoreType.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labelRestoreType.Location = New System.Drawing.Point(8, 61)
    Me.labelRestoreType.Name = "labelRestoreType"
    Me.labelRestoreType.Size = New System.Drawing.Size(103, 21)
    Me.labelRestoreType.TabIndex = 6
    Me.labelRestoreType.Text = "Restore Type:"
    '
    'labelStatus
    '
    Me.labelStatus.BackColor = System.Drawing.Color.Transparent
    Me.labelStatus.Location = New System.Drawing.Point(603, 83)
    Me.labelStatus.Name = "labelStatus"
    Me.labelStatus.Size = New System.Drawing.Size(132, 15)
    Me.labelStatus.TabIndex = 7
    Me.labelStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'pictureBoxRestorePoint
    '
    Me.pictureBoxRestorePoint.BackColor = System.Drawing.Color.Transparent
    Me.pictureBoxRestorePoint.Image = CType(resources.GetObject("pictureBoxRestorePoint.Image"), System.Drawing.Image)
    Me.pictureBoxRestorePoint.Location = New System.Drawing.Point(776, -4)
    Me.pictureBoxRestorePoint.Name = "pictureBoxRestorePoint"
    Me.pictureBoxRestorePoint.Size = New System.Drawing.Size(265, 259)
    Me.pictureBoxRestorePoint.TabIndex = 1
    Me.pictureBoxRestorePoint.TabStop = False
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(12, 101)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(723, 27)
    Me.ProgressBar1.TabIndex = 8
    '
    'Timer1
    '
    Me.Timer1.Interval = 2
    '
    'Timer2
    '
    Me.Timer2.Interval = 1000
    '
    'Button2
    '
    Me.Button2.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Button2.Location = New System.Drawing.Point(195, 134)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(258, 33)
    Me.Button2.TabIndex = 9
    Me.Button2.Text = "View Your System Restore Points"
    Me.Button2.UseVisualStyleBackColor = True
    '
    'LinkLabel1
    '
    Me.LinkLabel1.AutoSize = True
    Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel1.Location = New System.Drawing.Point(12, 170)
    Me.LinkLabel1.Name = "LinkLabel1"
    Me.LinkLabel1.Size = New System.Drawing.Size(294, 21)
    Me.LinkLabel1.TabIndex = 10
    Me.LinkLabel1.TabStop = True
    Me.LinkLabel1.Text = "learn More About Create a Restore Point "
    '
    'HelpProvider1
    '
    Me.HelpProvider1.HelpNamespace = ""
    '
    'LinkLabel2
    '
    Me.LinkLabel2.AutoSize = True
    Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
    Me.LinkLabel2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LinkLabel2.Location = New System.Drawing.Point(604, 232)
    Me.LinkLabel2.Name = "LinkLabel2"
    Me.LinkLabel2.Size = New System.Drawing.Size(68, 21)
    Me.LinkLabel2.TabIndex = 11
    Me.LinkLabel2.TabStop = True
    Me.LinkLabel2.Text = "Hide Me"
    Me.LinkLabel2.Visible = False
    '
    'Button1
    '
    Me.Button1.Font = New System.Drawing.Font("Segoe UI", 11.25!)
    Me.Button1.Location = New System.Drawing.Point(470, 134)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(170, 33)
    Me.Button1.TabIndex = 12
    Me.Button1.Text = "Restore to a point"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'MainForm
    '
    Me.AcceptButton = Me.buttonCreateRestore
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.WhiteSmoke
    Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
    Me.ClientSize = New System.Drawing.Size(1039, 256)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.LinkLabel2)
    Me.Controls.Add(Me.LinkLabel1)
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.ProgressBar1)
    Me.Controls.Add(Me.labelStatus)
    Me.Controls.Add(Me.labelRestoreType)
    Me.Controls.Add(Me.comboBoxRestoreType)
    Me.Controls.Add(Me.labelDescription)
    Me.Controls.Add(Me.textBoxDescription)
    Me.Controls.Add(Me.labelInstructions)
    Me.Controls.Add(Me.pictureBoxRestorePoint)
    Me.Controls.Add(Me.buttonCreateRestore)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.HelpProvider1.SetHelpKeyword(Me, "hhhh")
    Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Location = New System.Drawing.Point(4, 30)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "MainForm"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.HelpProvider1.SetShowHelp(Me, True)
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Create Restore a Point "
    CType(Me.pictureBoxRestorePoint, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents labelInstructions As System.Windows.Forms.Label
  Friend WithEvents textBoxDescription As System.Windows.Forms.TextBox
  Friend WithEvents labelDescription As System.Windows.Forms.Label
  Friend WithEvents comboBoxRestoreType As System.Windows.Forms.ComboBox
  Friend WithEvents labelRestoreType As System.Windows.Forms.Label
  Friend WithEvents labelStatus As System.Windows.Forms.Label
  Friend WithEvents pictureBoxRestorePoint As System.Windows.Forms.PictureBox
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents Timer2 As System.Windows.Forms.Timer
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
  Private WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
  Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
  Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
