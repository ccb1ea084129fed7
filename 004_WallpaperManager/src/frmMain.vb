' Runs a wallpaper rotation list: each list view row holds a file name, a display style, the
' picture path and a hidden "True"/"False" marker for the wallpaper last applied, and setting a
' row hands its path and style to a Wallpaper object. On load the list is rebuilt from
' Wallpapers.dat beside the executable and the change option from Options.dat into MyOptions, and
' closing writes both back. When that option is Everyday, a timer compares a stored date with
' today and moves the marker to the next row, wrapping to the first. Clicking a row lays a style
' combo box over its second column and shows a preview, and minimizing hides the form behind a
' tray icon.
Option Explicit On

Imports System.IO


Partial Public Class frmMain

    Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Declare Sub ReleaseCapture Lib "user32" Alias "ReleaseCapture" ()

    ''' <summary>
    ''' Every wallpaper change, whether manual or daily, goes through this one Wallpaper instance.
    ''' </summary>
    Private myWallPaper As New Wallpaper
    ''' <summary>
    ''' Row last clicked in the list, set by lvWallPapers_MouseUp; the combo handlers write the
    ''' chosen style into it, and the combo is only made visible after this holds a row.
    ''' </summary>
    Private lvItem As ListViewItem
    ''' <summary>
    ''' Its tick stops it and hides the form, so it acts once per start.
    ''' </summary>
    Private tmrStartUp As New Timer
    Private tmrDailyCheck As New Timer
    ''' <summary>
    ''' Date, at midnight, of the last daily flip; myTimerDailyCheckTick flips once a full day has
    ''' passed since it.
    ''' </summary>
    Private dtDailyCheckTime As DateTime
    ''' <summary>
    ''' Distinct file extensions in the order first seen; a row's image index is its extension's
    ''' position here, so ".jpg", ".png", ".jpg" give indexes 0, 1, 0.
    ''' </summary>
    Private IconExtArray As New ArrayList
    Private IconIndex As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call
        Application.EnableVisualStyles()
        Application.DoEvents()

    End Sub

#Region " Custom Method "

    ''' <summary>
    ''' Wires the timer handlers, builds the combo and columns, then loads the list and options;
    ''' GetList runs before GetOptions because the daily timer that GetOptions may start reads the
    ''' rows.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim aColumn As ColumnHeader

        'Set event procedure for timer
        AddHandler tmrStartUp.Tick, AddressOf myTimerStartUpTick
        AddHandler tmrDailyCheck.Tick, AddressOf myTimerDailyCheckTick

        'NotifyIcon set icon
        NotifyIconWallpaper.Icon = Me.Icon

        'Set file dialog 
        dialogWallPapers.Filter = "Picture Files |*.bmp;*.jpg;*.gif;*.png;*.tif"
        dialogWallPapers.Title = "Add wallpaper"

        ' These texts, lowercased, must match the cases in SetWallpaper and btnSet_Click, since
        ' any other style text applies no wallpaper.
        cbListViewCombo.Items.Add("Centered")
        cbListViewCombo.Items.Add("Tiled")
        cbListViewCombo.Items.Add("Stretched")

        'Listview setup
        With lvWallPapers
            .View = View.Details
            .FullRowSelect = True

            'Create new column
            aColumn = New ColumnHeader
            aColumn.Text = "Wallpaper"
            aColumn.Width = 100
            .Columns.Add(aColumn)

            aColumn = New ColumnHeader
            aColumn.Text = "Style"
            aColumn.Width = 70
            .Columns.Add(aColumn)

            aColumn = New ColumnHeader
            aColumn.Text = "Path"
            aColumn.Width = 400
            .Columns.Add(aColumn)

            ' Zero-width column that stores the "True"/"False" marker as SubItems(3), kept out of
            ' sight.
            aColumn = New ColumnHeader
            aColumn.Text = ""
            aColumn.Width = 0
            .Columns.Add(aColumn)
        End With

        GetList()
        GetOptions()
    End Sub

    ''' <summary>
    ''' Finds the first row marked "True", clears it, then marks and applies the next row, wrapping
    ''' after the last: with three rows and row 2 marked, row 0 is applied. With no marked row the
    ''' loop ends and nothing changes.
    ''' </summary>
    Private Sub SetNextWallpaper()
        Dim i As Integer

        For i = 0 To lvWallPapers.Items.Count - 1
            If lvWallPapers.Items(i).SubItems(3).Text = "True" Then
                lvWallPapers.Items(i).SubItems(3).Text = "False"

                If i + 1 <= lvWallPapers.Items.Count - 1 Then
                    lvWallPapers.Items(i + 1).SubItems(3).Text = "True"
                    SetWallpaper(lvWallPapers.Items(i + 1).SubItems(2).Text, lvWallPapers.Items(i + 1).SubItems(1).Text)
                Else
                    lvWallPapers.Items(0).SubItems(3).Text = "True"
                    SetWallpaper(lvWallPapers.Items(0).SubItems(2).Text, lvWallPapers.Items(0).SubItems(1).Text)
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub SetWallpaper(ByVal path As String, ByVal style As String)
        ' Matching is case-insensitive; a style text outside the three names calls nothing and
        ' leaves the desktop unchanged.
        Select Case style.ToLower
            Case "centered"
                myWallPaper.Change(path, Wallpaper.WallpaperStyle.Centered)
            Case "stretched"
                myWallPaper.Change(path, Wallpaper.WallpaperStyle.Stretched)
            Case "tiled"
                myWallPaper.Change(path, Wallpaper.WallpaperStyle.Tiled)
        End Select
    End Sub

    Private Sub MoveForm(ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Returns the path with a directory separator at its end, added only where it is missing.
    ''' </summary>
    Private Function AddBackSlash(ByVal path As String) As String
        ' For example "C:\App" becomes "C:\App\" while "C:\App\" is returned as given, so file
        ' names can be appended directly.
        If path.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
            Return path
        End If
        Return path & System.IO.Path.DirectorySeparatorChar
    End Function

#End Region

#Region " Event "

    ''' <summary>
    ''' Adds one picked picture as a new row with style Stretched and marker "False", so adding
    ''' never changes the current wallpaper.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim File As FileInfo
        Dim itemX As ListViewItem

        'Open browse dialog 
        dialogWallPapers.FileName = Nothing
        ' FileName is cleared first so that cancelling the dialog leaves it empty and the check
        ' below ends the handler.
        dialogWallPapers.ShowDialog()

        If dialogWallPapers.FileName = Nothing Then
            Exit Sub
        End If

        File = New FileInfo(dialogWallPapers.FileName)
        ' Reuses the extension's existing position as the image index, or appends it and takes the
        ' new position returned by Add.
        If IconExtArray.IndexOf(File.Extension) < 0 Then
            IconIndex = IconExtArray.Add(File.Extension)
        Else
            IconIndex = IconExtArray.IndexOf(File.Extension)
        End If

        itemX = New ListViewItem(File.Name, IconIndex)

        itemX.SubItems.Add("Stretched")
        itemX.SubItems.Add(dialogWallPapers.FileName)
        itemX.SubItems.Add("False")

        lvWallPapers.Items.Add(itemX)
        File = Nothing
    End Sub

    ''' <summary>
    ''' Removes the first selected row after a Yes answer, then clears the preview and shows
    ''' PictureBox2 again.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim index As Integer

        Try
            For index = 0 To lvWallPapers.Items.Count - 1
                If lvWallPapers.Items(index).Selected Then Exit For
            Next

            ' With an empty list there is nothing to ask about, so the handler ends before the
            ' message box.
            If lvWallPapers.Items.Count = 0 Then Exit Sub

            If MessageBox.Show("Remove " + lvWallPapers.Items.Item(index).Text + "?", "Wallpaper Manager", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                lvWallPapers.Items.RemoveAt(index)
                picPreview.Image = Nothing
                PictureBox2.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the selected row's wallpaper and makes it the only row marked "True", so the daily
    ''' rotation continues from it.
    ''' </summary>
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Dim index As Integer
        Dim indexSelection As Integer

        Try
            ' If nothing is selected the loop ends with index equal to Count, and nothing changes.
            For index = 0 To lvWallPapers.Items.Count - 1
                If lvWallPapers.Items(index).Selected Then Exit For
            Next
            If index = lvWallPapers.Items.Count Then Exit Sub

            ' All markers are cleared before the new one is set, keeping at most one row marked.
            For indexSelection = 0 To lvWallPapers.Items.Count - 1
                lvWallPapers.Items(indexSelection).SubItems(3).Text = "False"
            Next

            If lvWallPapers.Items.Count = 0 Then Exit Sub

            Select Case lvWallPapers.Items(index).SubItems(1).Text.ToLower
                Case "centered"
                    myWallPaper.Change(lvWallPapers.Items(index).SubItems(2).Text, Wallpaper.WallpaperStyle.Centered)
                Case "tiled"
                    myWallPaper.Change(lvWallPapers.Items(index).SubItems(2).Text, Wallpaper.WallpaperStyle.Tiled)
                Case "stretched"
                    myWallPaper.Change(lvWallPapers.Items(index).SubItems(2).Text, Wallpaper.WallpaperStyle.Stretched)
            End Select

            ' The marker is set only after Change returns; if Change throws, the Catch leaves
            ' every row unmarked.
            lvWallPapers.Items(index).SubItems(3).Text = "True"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Picking a style writes it straight into the clicked row and hides the combo.
    ''' </summary>
    Private Sub cbListViewCombo_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbListViewCombo.SelectedValueChanged
        lvItem.SubItems(1).Text = cbListViewCombo.Text
        cbListViewCombo.Visible = False
    End Sub

    ''' <summary>
    ''' Leaving the combo commits its text the same way, so clicking elsewhere keeps the typed or
    ''' picked style.
    ''' </summary>
    Private Sub cbListViewCombo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbListViewCombo.Leave
        lvItem.SubItems(1).Text = cbListViewCombo.Text
        cbListViewCombo.Visible = False
    End Sub

    Private Sub cbListViewCombo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbListViewCombo.KeyPress
        ' Escape puts the row's current style back into the combo before hiding it, so the
        ' abandoned choice is no longer held; Enter only hides it.
        Select Case e.KeyChar
            Case ChrW(Keys.Escape)
                'Restore as it was
                cbListViewCombo.Text = lvItem.SubItems(1).Text
                cbListViewCombo.Visible = False
            Case ChrW(Keys.Enter)
                'Leave comboBox mark the value in lvWallPapers()
                cbListViewCombo.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Positions the style combo over column 1 of the clicked row, in form coordinates, and loads
    ''' that row's picture into the preview.
    ''' </summary>
    Private Sub lvWallPapers_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvWallPapers.MouseUp

        Dim rectY As Rectangle

        lvItem = lvWallPapers.GetItemAt(e.X, e.Y)

        If Not lvItem Is Nothing Then
            rectY = lvItem.Bounds

            'check if both of mid cols scrolled of to the left of viewport
            If rectY.Left + lvWallPapers.Columns(0).Width + lvWallPapers.Columns(1).Width < 0 Then
                Exit Sub
            ElseIf rectY.Left < 0 Then
                'Does the right of combo end up within view port ?
                If rectY.Left + lvWallPapers.Columns(0).Width + lvWallPapers.Columns(1).Width > lvWallPapers.Width Then
                    'Yes just set rect width to view port width
                    rectY.Width = lvWallPapers.Width
                    rectY.X = 0
                Else
                    'No must only set combo width to show combo and part of 2nd col
                    rectY.Width = lvWallPapers.Columns(1).Width + rectY.Left
                    rectY.X = 2
                End If
            ElseIf lvWallPapers.Columns(1).Width > lvWallPapers.Width Then
                rectY.Width = lvWallPapers.Width
            Else
                rectY.Width = lvWallPapers.Columns(1).Width
                rectY.X = 2
            End If

            'Offset TOP
            rectY.Y = rectY.Y + lvWallPapers.Top
            'Offset Left
            rectY.X = rectY.X + (lvWallPapers.Left + lvWallPapers.Columns(0).Width)

            cbListViewCombo.Bounds = rectY
            cbListViewCombo.Text = lvItem.SubItems(1).Text
            PictureBox2.Visible = False
            ' Image.FromFile keeps the picture file open while the image is in use, so the last
            ' preview is disposed once the new one is shown.
            Dim lastPreview As Image = picPreview.Image
            picPreview.Image = Image.FromFile(lvItem.SubItems(2).Text)
            If Not lastPreview Is Nothing Then lastPreview.Dispose()
            cbListViewCombo.Visible = True
            cbListViewCombo.BringToFront()
            cbListViewCombo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Writes four length-prefixed strings per row (text, style, path, marker), the order GetList
    ''' reads them; FileMode.Create replaces any earlier file, so an empty list leaves an empty
    ''' file.
    ''' </summary>
    Private Sub SaveList()
        Dim fs As FileStream
        Dim bw As BinaryWriter
        Dim index As Integer

        fs = New FileStream(AddBackSlash(Application.StartupPath) & "Wallpapers.dat", FileMode.Create, FileAccess.Write)
        bw = New BinaryWriter(fs)
        Try
            For index = 0 To lvWallPapers.Items.Count - 1
                bw.Write(lvWallPapers.Items(index).Text)
                bw.Write(lvWallPapers.Items(index).SubItems(1).Text)
                bw.Write(lvWallPapers.Items(index).SubItems(2).Text)
                bw.Write(lvWallPapers.Items(index).SubItems(3).Text)
            Next

            bw.Flush()
            bw.Close()
            fs.Close()
        Catch ex As Exception
            MessageBox.Show("Failed to save your settings.", "Wallpaper Manager", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the rows from Wallpapers.dat; a record whose picture no longer exists is skipped,
    ''' so the next SaveList drops it, and the row name comes from the path rather than the stored
    ''' text.
    ''' </summary>
    Private Sub GetList()
        Dim fs As FileStream = Nothing
        Try
            If File.Exists(AddBackSlash(Application.StartupPath) & "Wallpapers.dat") = False Then Exit Sub

            fs = New FileStream(AddBackSlash(Application.StartupPath) & "Wallpapers.dat", FileMode.Open, FileAccess.Read)
            Dim br As BinaryReader
            Dim itemX As ListViewItem
            Dim path, style, marker, itemText As String
            Dim wpFile As FileInfo
            br = New BinaryReader(fs)
            br.BaseStream.Seek(0, SeekOrigin.Begin)
            ' Reading stops at end of stream. A partly written record would throw, and the Catch
            ' closes the file and ends loading with the items read so far.
            While br.PeekChar <> -1
                itemText = br.ReadString
                style = br.ReadString
                path = br.ReadString
                marker = br.ReadString

                If File.Exists(path) = True Then
                    wpFile = New FileInfo(path)

                    If IconExtArray.IndexOf(wpFile.Extension) < 0 Then
                        IconIndex = IconExtArray.Add(wpFile.Extension)
                    Else
                        IconIndex = IconExtArray.IndexOf(wpFile.Extension)
                    End If

                    itemX = New ListViewItem(wpFile.Name, IconIndex)
                    itemX.SubItems.Add(style)
                    itemX.SubItems.Add(path)
                    itemX.SubItems.Add(marker)

                    lvWallPapers.Items.Add(itemX)
                    wpFile = Nothing
                End If
            End While

            br.Close()
            fs.Close()
        Catch ex As Exception
            If Not fs Is Nothing Then fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the change option as a single Int32, the form GetOptions reads back.
    ''' </summary>
    Private Sub SaveOptions()
        Dim fs As FileStream
        Dim bw As BinaryWriter

        fs = New FileStream(AddBackSlash(Application.StartupPath) & "Options.dat", FileMode.Create, FileAccess.Write)
        bw = New BinaryWriter(fs)
        Try
            bw.Write(CInt(MyOptions.WallpaperSet))

            bw.Flush()
            bw.Close()
            fs.Close()
        Catch ex As Exception
            MessageBox.Show("Failed to save your settings.", "Wallpaper Manager", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GetOptions()
        ' With no options file the wallpaper never changes by itself.
        MyOptions.WallpaperSet = WallpaperChange.Never
        Try
            If File.Exists(AddBackSlash(Application.StartupPath) & "Options.dat") = True Then
                Dim fs As New FileStream(AddBackSlash(Application.StartupPath) & "Options.dat", FileMode.Open, FileAccess.Read)
                Dim br As New BinaryReader(fs)
                ' The stored integer is cast without a range check; any value other than Everyday
                ' leaves the daily timer stopped.
                MyOptions.WallpaperSet = CType(br.ReadInt32, WallpaperChange)

                br.Close()
                fs.Close()
            End If
        Catch ex As Exception
        End Try

        ' The daily timer counts from today, and runs only while the option is Everyday.
        dtDailyCheckTime = Now.Date
        If MyOptions.WallpaperSet = WallpaperChange.Everyday Then
            tmrDailyCheck.Start()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' frmOptions is shown modally and changes MyOptions; afterwards the daily timer is started or
    ''' stopped to match, while dtDailyCheckTime keeps the date set in GetOptions.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Dim frm As New frmOptions
        frm.ShowDialog()

        If MyOptions.WallpaperSet = WallpaperChange.Everyday Then
            If tmrDailyCheck.Enabled = False Then
                tmrDailyCheck.Start()
            End If
        Else
            If tmrDailyCheck.Enabled = True Then
                tmrDailyCheck.Stop()
            End If
        End If

    End Sub

    Private Sub myTimerStartUpTick(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        'Time Set - Stop Timer
        tmrStartUp.Stop()
        'hide app
        Me.Hide()
    End Sub

    ''' <summary>
    ''' With stored day D, a tick on D plus one or later flips once and stores today; after several
    ''' idle days this still flips only once.
    ''' </summary>
    Private Sub myTimerDailyCheckTick(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        'Is it time to flip the wallpaper ?
        If DateTime.Compare(dtDailyCheckTime.AddDays(1), Now.Date) <= 0 Then
            'yes
            dtDailyCheckTime = Now.Date 'Reset it for next day.

            SetNextWallpaper()
        End If
    End Sub

    ''' <summary>
    ''' Minimizing swaps the window for the tray icon; miShow_Click reverses both steps.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            NotifyIconWallpaper.Visible = True
            Me.Hide()
        End If
    End Sub

    Private Sub miShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miShow.Click
        Me.Show()
        NotifyIconWallpaper.Visible = False
        Me.WindowState = FormWindowState.Normal
        Me.Focus()
    End Sub

    Private Sub picHeader_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MoveForm(e)
    End Sub

    Private Sub picIcon_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MoveForm(e)
    End Sub

    ''' <summary>
    ''' The tray icon is disposed first so it leaves the tray, and Close raises Closing, which saves
    ''' the list and options before the application exits.
    ''' </summary>
    Private Sub miExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExit.Click
        NotifyIconWallpaper.Dispose()
        Me.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs however the window closes, so both data files are rewritten on every exit through
    ''' Close.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Save user settings
        SaveList()
        SaveOptions()
    End Sub

    Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        MoveForm(e)
    End Sub

    Private Sub picMin_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub picMinHover_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub picMinHover_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub picMinHover_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub picClose_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub picCloseHover_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub picCloseHover_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub picCloseHover_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Restores only from the minimized state that frmMain_Resize hides the form in.
    ''' </summary>
    Private Sub NotifyIconWallpaper_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIconWallpaper.DoubleClick
        If Me.WindowState = FormWindowState.Minimized Then
            miShow_Click(sender, e)
        End If
    End Sub

    Private Sub lvWallPapers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvWallPapers.SelectedIndexChanged

    End Sub
End Class
