Imports System.Drawing.Imaging
Imports System.Reflection
Imports Wallpaper_Manager

Public Class WallpaperManagerTests
    Implements IDisposable

    Private Const DesktopKey As String = "Control Panel\Desktop"
    Private ReadOnly folder As String
    ''' <summary>
    ''' Not ReadOnly, because the last test replaces it with a second frmMain to see what a new
    ''' start reads back.
    ''' </summary>
    Private form As frmMain

    ''' <summary>
    ''' Each test starts from a fresh folder as HOME, an emptied Desktop key and no saved list or
    ''' options; tests run one at a time, as Sandbox turns parallel runs off.
    ''' </summary>
    Public Sub New()
        ' The user32 stand-in keeps the desktop's wallpaper under HOME.
        folder = NewFolder()
        Environment.SetEnvironmentVariable("HOME", folder)
        SetKey(Microsoft.Win32.Registry.CurrentUser, DesktopKey)
        ForgetSaved()
        form = New frmMain()
        form.Show()
        ' Mono's file dialog makes thumbnails of the pictures where it opens, and a close meanwhile
        ' can deadlock it, so it opens in an empty folder.
        form.dialogWallPapers.InitialDirectory = Directory.CreateDirectory(Path.Combine(folder, "empty")).FullName
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ForgetSaved()
    End Sub

    ''' <summary>The list and options that frmMain keeps beside the program.</summary>
    Private Shared Sub ForgetSaved()
        ' File.Delete raises no error when the file is absent, so this also serves when nothing
        ' was saved.
        File.Delete(Path.Combine(Application.StartupPath, "Wallpapers.dat"))
        File.Delete(Path.Combine(Application.StartupPath, "Options.dat"))
    End Sub

    Private Function Picture(name As String) As String
        Dim file As String = Path.Combine(folder, name)
        ' A real 4 by 4 image, saved as BMP when the name ends in .bmp and as PNG otherwise, so
        ' tests cover both kinds.
        Using image As New Bitmap(4, 4)
            image.Save(file, If(name.EndsWith(".bmp"), ImageFormat.Bmp, ImageFormat.Png))
        End Using
        Return file
    End Function

    ''' <summary>Add an Image, with file picked in its dialog (Nothing: Cancel).</summary>
    Private Sub Add(file As String)
        Using New Dialogs(onOpen:=Sub(dialog)
                                      ' The action plays the user: it fills the dialog's file
                                      ' name, then closes the modal window with OK, or with Cancel
                                      ' when file is Nothing.
                                      If file IsNot Nothing Then form.dialogWallPapers.FileName = file
                                      dialog.DialogResult = If(file Is Nothing, DialogResult.Cancel, DialogResult.OK)
                                  End Sub)
            form.btnAdd.PerformClick()
        End Using
    End Sub

    Private Function Rows() As String()
        ' Each row becomes its subitems joined by "|": name, style, path and the current-wallpaper
        ' flag, for example "sea.png|Stretched|<path>|False".
        Return form.lvWallPapers.Items.Cast(Of ListViewItem).Select(
            Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(sub_) sub_.Text))).ToArray()
    End Function

    Private Function Wallpaper() As String
        ' The file under the test's HOME that names the current wallpaper; Nothing means no
        ' wallpaper has been set yet.
        Dim file As String = Path.Combine(folder, ".user32-wallpaper")
        Return If(System.IO.File.Exists(file), System.IO.File.ReadAllText(file).Trim(), Nothing)
    End Function

    Private Sub Choose(everyday As Boolean)
        Using New Dialogs(onOpen:=Sub(options)
                                      ' frmOptions' OK writes the box's state into
                                      ' MyOptions.WallpaperSet and closes the dialog, which ends
                                      ' the modal loop that btnOptions opened.
                                      CType(options, frmOptions).chkEveryday.Checked = everyday
                                      CType(options, frmOptions).btnOK.PerformClick()
                                  End Sub)
            form.btnOptions.PerformClick()
        End Using
    End Sub

    Private Function Field(name As String) As FieldInfo
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    <Fact>
    Public Sub Add_makes_a_row_for_the_picked_picture_and_Cancel_adds_nothing()
        Dim sea As String = Picture("sea.png")
        Add(sea)
        ' Cancel adds no row; the added one gets Stretched as its style and False as its flag.
        Add(Nothing)
        Assert.Equal({"sea.png|Stretched|" & sea & "|False"}, Rows())
    End Sub

    <Fact>
    Public Sub Clicking_a_row_previews_it_and_offers_its_style()
        Add(Picture("sea.png"))
        Dim row As Rectangle = form.lvWallPapers.Items(0).Bounds
        ' OnMouseUp is raised by reflection at a point 5 pixels right and 2 down from the row's
        ' corner, as a left click on row 0 would be.
        GetType(ListView).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form.lvWallPapers, {New MouseEventArgs(MouseButtons.Left, 1, row.X + 5, row.Y + 2, 0)})
        Assert.NotNull(form.picPreview.Image)
        Assert.True(form.cbListViewCombo.Visible)
        Assert.Equal("Stretched", form.cbListViewCombo.Text)

        form.cbListViewCombo.SelectedItem = "Tiled"
        Assert.Equal("Tiled", form.lvWallPapers.Items(0).SubItems(1).Text)
        Assert.False(form.cbListViewCombo.Visible)

        form.cbListViewCombo.Visible = True
        ' ChrW(27) is Escape: it hides the combo and leaves the row's style as it was.
        GetType(ComboBox).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form.cbListViewCombo, {New KeyPressEventArgs(ChrW(27))})
        Assert.Equal("Tiled", form.lvWallPapers.Items(0).SubItems(1).Text)
        Assert.False(form.cbListViewCombo.Visible)
    End Sub

    <Fact>
    Public Sub Set_makes_the_selected_picture_the_wallpaper_in_its_style()
        Dim sea As String = Picture("sea.png")
        Add(Picture("hill.bmp"))
        Add(sea)
        form.lvWallPapers.Items(1).SubItems(1).Text = "Tiled"
        form.lvWallPapers.Items(1).Selected = True
        form.btnSet.PerformClick()

        ' The PNG is saved as a BMP beside it, sea.bmp for sea.png, and that copy becomes the
        ' wallpaper.
        Assert.Equal(Path.ChangeExtension(sea, "bmp"), Wallpaper())
        Assert.True(File.Exists(Path.ChangeExtension(sea, "bmp")))
        ' Tiled shows as TileWallpaper 1 with WallpaperStyle 0 in the Desktop key.
        Assert.Equal("1", GetKey(Microsoft.Win32.Registry.CurrentUser, DesktopKey, "TileWallpaper"))
        Assert.Equal("0", GetKey(Microsoft.Win32.Registry.CurrentUser, DesktopKey, "WallpaperStyle"))
        Assert.Equal({"False", "True"}, form.lvWallPapers.Items.Cast(Of ListViewItem).Select(Function(item) item.SubItems(3).Text))

        ' Set with no row selected keeps the current wallpaper's mark.
        form.lvWallPapers.SelectedItems.Clear()
        form.btnSet.PerformClick()
        Assert.Equal({"False", "True"}, form.lvWallPapers.Items.Cast(Of ListViewItem).Select(Function(item) item.SubItems(3).Text))
    End Sub

    <Fact>
    Public Sub Set_of_a_picture_that_is_gone_says_so()
        Dim sea As String = Picture("sea.png")
        Add(sea)
        ' The file goes after it is listed, so Set finds it missing, warns in a box captioned
        ' Warning and writes no wallpaper.
        File.Delete(sea)
        form.lvWallPapers.Items(0).Selected = True
        Using answer As New Dialogs()
            form.btnSet.PerformClick()
            Assert.Equal({"Warning"}, answer.Captions)
        End Using
        Assert.Null(Wallpaper())
    End Sub

    <Fact>
    Public Sub Remove_asks_then_removes_the_selected_row()
        Add(Picture("sea.png"))
        Add(Picture("hill.png"))
        form.lvWallPapers.Items(0).Selected = True
        ' Remove first asks in a box captioned Wallpaper Manager; Yes lets it remove the selected
        ' first row.
        Using answer As New Dialogs(DialogResult.Yes)
            form.btnRemove.PerformClick()
            Assert.Equal({"Wallpaper Manager"}, answer.Captions)
        End Using
        Assert.Equal("hill.png", Assert.Single(Rows()).Split("|"c)(0))
    End Sub

    <Fact>
    Public Sub Every_day_the_next_row_becomes_the_wallpaper_after_the_last_the_first()
        Dim sea As String = Picture("sea.bmp")
        Add(sea)
        Add(Picture("hill.bmp"))
        ' Row 1, the last row, is marked current; Sideways serves as the unknown style further on.
        form.lvWallPapers.Items(1).SubItems(1).Text = "Sideways"
        form.lvWallPapers.Items(1).SubItems(3).Text = "True"
        Choose(everyday:=True)
        ' Everyday turns on tmrDailyCheck; moving dtDailyCheckTime into the past below makes its
        ' next tick due.
        Assert.True(CType(Field("tmrDailyCheck").GetValue(form), Timer).Enabled)

        ' Two days on, as after the computer slept, the change still comes.
        Field("dtDailyCheckTime").SetValue(form, Now.Date.AddDays(-2))
        ' WaitFor pumps events so the timer can tick; after the last row comes row 0, and sea.bmp,
        ' already a BMP, becomes the wallpaper as it is.
        Dialogs.WaitFor(Function() Wallpaper() IsNot Nothing)
        Assert.Equal(sea, Wallpaper())
        Assert.Equal("True", form.lvWallPapers.Items(0).SubItems(3).Text)

        ' An unknown style marks the row but leaves the wallpaper; no marked row changes nothing.
        Field("dtDailyCheckTime").SetValue(form, Now.Date.AddDays(-1))
        ' From row 0 the next is row 1, whose Sideways style leaves sea as the wallpaper while the
        ' row still takes the mark.
        Dialogs.WaitFor(Function() form.lvWallPapers.Items(1).SubItems(3).Text = "True")
        Assert.Equal(sea, Wallpaper())
        form.lvWallPapers.Items(1).SubItems(3).Text = "False"
        Field("dtDailyCheckTime").SetValue(form, Now.Date.AddDays(-1))
        ' With no row marked, the tick only moves the check date to today, which is what the wait
        ' watches for.
        Dialogs.WaitFor(Function() CDate(Field("dtDailyCheckTime").GetValue(form)) = Now.Date)
        Assert.Equal({"False", "False"}, form.lvWallPapers.Items.Cast(Of ListViewItem).Select(Function(item) item.SubItems(3).Text))

        Choose(everyday:=False)
        Assert.False(CType(Field("tmrDailyCheck").GetValue(form), Timer).Enabled)
    End Sub

    <Fact>
    Public Sub Show_brings_the_window_back_from_the_tray_and_Exit_ends_it()
        ' Mono under Xvfb has no window manager to minimise to, so the test hides the window as
        ' frmMain_Resize does.
        form.NotifyIconWallpaper.Visible = True
        ' Show brings the hidden window back in the normal state and takes the tray icon away.
        form.Hide()
        form.miShow.PerformClick()
        Assert.True(form.Visible)
        Assert.Equal(FormWindowState.Normal, form.WindowState)
        Assert.False(form.NotifyIconWallpaper.Visible)

        Add(Picture("sea.png"))
        form.miExit.PerformClick()
        Assert.True(form.IsDisposed)
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Wallpapers.dat")))
    End Sub

    <Fact>
    Public Sub Closing_saves_the_list_and_option_and_the_next_start_reads_them_without_gone_pictures()
        Dim sea As String = Picture("sea.png")
        Dim hill As String = Picture("hill.png")
        Add(sea)
        Add(hill)
        form.lvWallPapers.Items(1).SubItems(3).Text = "True"
        Choose(everyday:=True)
        form.Close()
        ' The picture goes after the save, so the next start has to drop its row.
        File.Delete(sea)

        ' MyOptions is a module, so its value outlives the closed form; it is reset first so that
        ' Everyday afterwards can only come from Options.dat.
        MyOptions.WallpaperSet = WallpaperChange.Never
        form = New frmMain()
        form.Show()
        Assert.Equal({"hill.png|Stretched|" & hill & "|True"}, Rows())
        Assert.Equal(WallpaperChange.Everyday, MyOptions.WallpaperSet)
        Assert.True(CType(Field("tmrDailyCheck").GetValue(form), Timer).Enabled)
    End Sub
End Class
