' Lets the user pick a restore-point type, then creates a restore point through the shared rp
' object, using a progress bar and status label for feedback. Choosing a combo item calls
' ReturnRestoreType, which stores the matching RestoreType in the type field and fills the
' description box. Clicking create only sets the bar to 50, disables Button2 and starts Timer2.
' Timer2's tick then calls StartRestore with the trimmed description and type, and calls
' EndRestore whether it succeeds or fails.
Imports System.IO

Friend Class MainForm

#Region " Constructor "

  <System.Diagnostics.DebuggerNonUserCode()> _
  Public Sub New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

#End Region

#Region " Member Variables "

  ''' <summary>
  ''' Shared by the Load handler, which only reads RestoreAvailable, and the Timer2 tick, which
  ''' creates the point.
  ''' </summary>
  Dim rp As New RestorePoint()    'The RestorePoint class that will create the restore point'
  ''' <summary>
  ''' Starts as Checkpoint to match the default combo index 3, and is replaced whenever the
  ''' selection changes.
  ''' </summary>
  Dim type As RestorePoint.RestoreType = RestorePoint.RestoreType.Checkpoint  'RestoreType of restore point to create.'

#End Region

#Region " Event Handlers "


  Private Sub buttonCreateRestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles buttonCreateRestore.Click
    Me.Cursor = Cursors.WaitCursor
    ' After a success the bar stays at 100, so this click only resets it. A second click is
    ' needed: bar 100, click to 0, click again to 50 and Timer2 starts.
    If ProgressBar1.Value = 100 Then
      ProgressBar1.Value = 0
      Me.Cursor = Cursors.Default
    Else
      ProgressBar1.Value = 50
      ' Stays disabled until the Timer2 tick finishes, on either outcome.
      Button2.Enabled = False
      Timer2.Start()
    End If

  End Sub


  Sub Happy()

  End Sub
  Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    'Set up the form'
    buttonCreateRestore.Enabled = False

    comboBoxRestoreType.Items.Add("Program Install")
    comboBoxRestoreType.Items.Add("Program Uninstall")
    comboBoxRestoreType.Items.Add("Backup")
    comboBoxRestoreType.Items.Add("Checkpoint")
    comboBoxRestoreType.Items.Add("Device & Driver Install")
    comboBoxRestoreType.Items.Add("First Run")
    comboBoxRestoreType.Items.Add("Change Settings")
    ' Setting index 3 raises SelectedIndexChanged, so the description becomes "System Checkpoint"
    ' before the form shows. The order of the items added above must match the Case numbers in
    ' ReturnRestoreType.
    comboBoxRestoreType.SelectedIndex = 3

    'Check to see if Restore is available on this operating system
    If rp.RestoreAvailable Then
      buttonCreateRestore.Enabled = True
    End If

  End Sub

  Private Sub comboBoxRestoreType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboBoxRestoreType.SelectedIndexChanged

    ' ReturnRestoreType also overwrites textBoxDescription, so any edit the user made to the
    ' description is lost when the type changes.
    type = ReturnRestoreType(comboBoxRestoreType.SelectedIndex)
    labelStatus.Text = ""  'Clear status label'

  End Sub

  ''' <summary>
  ''' Besides returning the type, this writes the description box. Any index outside 0 to 6, such as
  ''' -1 when nothing is selected, falls back to Checkpoint.
  ''' </summary>
  Private Function ReturnRestoreType(ByVal index As Integer) As RestorePoint.RestoreType
    'Determines the type to select based on the index of the selected item in the combo
    'box and returns the RestoreType.
    Dim type As RestorePoint.RestoreType
    Select Case index
      Case 0        'Program Install.'
        textBoxDescription.Text = "Program Install"
        type = RestorePoint.RestoreType.ApplicationInstall
      Case 1        'Program Uninstall.'
        textBoxDescription.Text = "Program Uninstall"
        type = RestorePoint.RestoreType.ApplicationUninstall
      Case 2        'Backup.'
        textBoxDescription.Text = "Backup"
        type = RestorePoint.RestoreType.BackupRecovery
      Case 3        'System Checkpoint.'
        textBoxDescription.Text = "System Checkpoint"
        type = RestorePoint.RestoreType.Checkpoint
      Case 4        'Device or Driver Install.'
        textBoxDescription.Text = "Device or Driver Install"
        type = RestorePoint.RestoreType.DeviceDriverInstall
      Case 5        'First Run.'
        textBoxDescription.Text = "First Run"
        type = RestorePoint.RestoreType.FirstRun
      Case 6        'Modify Settings.'
        textBoxDescription.Text = "Change Settings"
        type = RestorePoint.RestoreType.ModifySettings
      Case Else
        textBoxDescription.Text = "System Checkpoint"
        type = RestorePoint.RestoreType.Checkpoint
    End Select

    Return type
  End Function

  Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    ' Fires once, because the timer stops itself right after setting the bar.
    ProgressBar1.Value = 100
    Timer1.Stop()
  End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Stopping first makes each click produce at most one creation attempt.
        Timer2.Stop()
        ' The creation work runs only when the timer's interval is exactly 1000.
        If Timer2.Interval = 1000 Then
            Timer2.Stop()
            ' The bar is still 50 here, so this shows "Please wait... 50%".
            labelStatus.Text = "Please wait... " & ProgressBar1.Value & "%"
            buttonCreateRestore.Enabled = False
            ' Lets the label and disabled button repaint before StartRestore runs on the UI
            ' thread.
            Application.DoEvents()
            If rp.StartRestore(textBoxDescription.Text.Trim, type) Then
                rp.EndRestore()
                buttonCreateRestore.Enabled = True
                ProgressBar1.Value = 100
                labelStatus.Text = "Please wait... " & ProgressBar1.Value & "%"
                Me.Cursor = Cursors.Default
                Button2.Enabled = True

                MsgBox(" Ultimate Tool 2010 Professinal Edition Has Created a Restore Point " & comboBoxRestoreType.Text, _
               MsgBoxStyle.Information, "Restore Point Created")
            Else
                rp.EndRestore()
                labelStatus.Text = "Restore Point Failed."
                ' Resetting the bar to 0 means the next click starts a new attempt instead of only
                ' clearing the bar.
                ProgressBar1.Value = 0
                buttonCreateRestore.Enabled = True
                Me.Cursor = Cursors.Default
                Button2.Enabled = True
                MsgBox(labelStatus.Text)
            End If
        End If


    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The two links swap visibility, so only one shows at a time, along with whether the
        ' instructions are shown.
        LinkLabel2.Visible = True
        labelInstructions.Visible = True
        LinkLabel1.Visible = False
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        LinkLabel1.Visible = True
        labelInstructions.Visible = False
        LinkLabel2.Visible = False
    End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    System.Diagnostics.Process.Start("C:\Program Files\Ultimate  Tool 2010 Pro\System Restore Remover.exe")
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ' The file is checked before launching, so a missing rstrui.exe gives a message box instead of
    ' a Process.Start exception.
    If File.Exists("C:\Windows\System32\rstrui.exe") = True Then
      System.Diagnostics.Process.Start("C:\Windows\System32\rstrui.exe")
    Else
      MessageBox.Show("Error at finding System Restore ", "Error")
    End If
  End Sub

#End Region

End Class
