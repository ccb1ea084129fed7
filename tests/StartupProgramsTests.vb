Imports System.Reflection
Imports startup_programs

Public Class StartupProgramsTests
    Implements IDisposable

    ''' <summary>
    ''' Created after NewFolder in the constructor and shown only by Start, after both Run keys are
    ''' written, since the list reflects the keys as they are when the form is shown.
    ''' </summary>
    Private ReadOnly form As Form1

    Public Sub New()
        NewFolder()
        form = New Form1()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ''' <summary>
    ''' SetKey deletes the whole key before writing, so each array is a flat name, data, name, data
    ''' list and nothing from another test stays behind.
    ''' </summary>
    Private Sub Start(cu() As String, lm() As String)
        SetKey(Registry.CurrentUser, RunKey, cu)
        SetKey(Registry.LocalMachine, RunKey, lm)
        form.Show()
    End Sub

    ''' <summary>The grid's rows as "name=active", sorted: Mono's registry keeps no order of values.</summary>
    Private Function Listed() As String()
        Return form.dgv1.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(0).Value}={r.Cells(1).Value}").OrderBy(Function(s) s).ToArray()
    End Function

    ''' <summary>
    ''' A click on a row's Active? box: the box's edit takes the new state, then the grid raises
    ''' CellContentClick. (Mono's own content click sets a string-valued box to checked whatever it was.)
    ''' </summary>
    Private Sub Tick(row As Integer, active As Boolean)
        form.dgv1.CurrentCell = form.dgv1.Rows(row).Cells(1)
        form.dgv1.BeginEdit(False)
        CType(form.dgv1.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = active
        ' The handler is private, so it is reached by reflection, with column 1 (Active?) and the
        ' row the box sits in.
        GetType(Form1).GetMethod("dgv1_CellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form, {form.dgv1, New DataGridViewCellEventArgs(1, row)})
    End Sub

    <Fact>
    Public Sub Start_lists_both_keys_with_their_state()
        ' The empty name is the key's default value, which is left out of the list; a command
        ' starting with "rem " counts as disabled, any other as active.
        Start({"", "C:\default.exe", "Tool", "C:\Tool\tool.exe /min", "Old", "rem C:\Old\old.exe"},
              {"Tray", "RUNDLL32.EXE tray.dll,Start", "Script", "C:\run.bat"})
        Assert.Equal({"Old=false", "Script=false", "Tool=true", "Tray=true"}, Listed())
        ' One active and one disabled entry leave both buttons on.
        Assert.True(form.btnDisable.Enabled)
        Assert.True(form.btnRestore.Enabled)

        ' With both keys empty the list is empty and there is nothing to disable or restore.
        Using empty As New Form1()
            ' SetKey with no pairs leaves the key present but empty.
            SetKey(Registry.CurrentUser, RunKey)
            SetKey(Registry.LocalMachine, RunKey)
            empty.Show()
            Assert.Equal(0, empty.dgv1.Rows.Count)
            Assert.False(empty.btnDisable.Enabled)
            Assert.False(empty.btnRestore.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Buttons_follow_what_is_left_to_do()
        ' Only a disabled entry: nothing to disable, something to restore; the second form, shown
        ' after the key is rewritten, sees only an active one.
        Start({"Old", "rem C:\Old\old.exe"}, {})
        Assert.False(form.btnDisable.Enabled)
        Assert.True(form.btnRestore.Enabled)
        form.Close()

        Dim other As New Form1()
        SetKey(Registry.CurrentUser, RunKey, "Tool", "C:\tool.exe")
        other.Show()
        Assert.True(other.btnDisable.Enabled)
        Assert.False(other.btnRestore.Enabled)
        other.Dispose()
    End Sub

    <Fact>
    Public Sub Disable_all_puts_rem_before_every_command()
        ' The default value keeps its command, and a command that already starts with rem gets no
        ' second one.
        Start({"", "C:\default.exe", "Tool", "C:\tool.exe", "Old", "rem C:\old.exe"}, {"Tray", "rundll32 tray.dll,Start"})
        form.btnDisable.PerformClick()
        Assert.Equal("rem C:\tool.exe", GetKey(Registry.CurrentUser, RunKey, "Tool"))
        Assert.Equal("rem C:\old.exe", GetKey(Registry.CurrentUser, RunKey, "Old"))
        Assert.Equal("C:\default.exe", GetKey(Registry.CurrentUser, RunKey, ""))
        Assert.Equal("rem rundll32 tray.dll,Start", GetKey(Registry.LocalMachine, RunKey, "Tray"))
        Assert.Equal({"Old=false", "Tool=false", "Tray=false"}, Listed())
        Assert.False(form.btnDisable.Enabled)
        Assert.True(form.btnRestore.Enabled)
    End Sub

    <Fact>
    Public Sub Restore_all_takes_rem_off_again()
        ' An entry without rem stays as it was.
        Start({"Tool", "rem C:\tool.exe", "On", "C:\on.exe"}, {"Tray", "rem rundll32 tray.dll,Start"})
        form.btnRestore.PerformClick()
        Assert.Equal("C:\tool.exe", GetKey(Registry.CurrentUser, RunKey, "Tool"))
        Assert.Equal("C:\on.exe", GetKey(Registry.CurrentUser, RunKey, "On"))
        Assert.Equal("rundll32 tray.dll,Start", GetKey(Registry.LocalMachine, RunKey, "Tray"))
        Assert.Equal({"On=true", "Tool=true", "Tray=true"}, Listed())
        Assert.True(form.btnDisable.Enabled)
        Assert.False(form.btnRestore.Enabled)
    End Sub

    <Fact>
    Public Sub Ticking_one_box_changes_only_that_program_in_the_key_that_holds_it()
        Start({"Tool", "C:\tool.exe", "Other", "C:\other.exe"}, {"Tray", "rem rundll32 tray.dll,Start"})
        ' Row 0 is expected to hold Tool from the current user's key and row 2 Tray from the
        ' machine's key; each change must land in the key that holds the entry and nowhere else.
        Tick(0, False)
        Assert.Equal("rem C:\tool.exe", GetKey(Registry.CurrentUser, RunKey, "Tool"))
        Assert.Equal("C:\other.exe", GetKey(Registry.CurrentUser, RunKey, "Other"))
        Assert.Null(GetKey(Registry.LocalMachine, RunKey, "Tool"))
        Tick(2, True)
        Assert.Equal("rundll32 tray.dll,Start", GetKey(Registry.LocalMachine, RunKey, "Tray"))
        Assert.Null(GetKey(Registry.CurrentUser, RunKey, "Tray"))
        ' Tool, now disabled, keeps Restore available.
        Assert.True(form.btnRestore.Enabled)
        ' A click on the column's header comes with row -1 (on Windows; Mono raises none) and
        ' changes nothing.
        GetType(Form1).GetMethod("dgv1_CellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form, {form.dgv1, New DataGridViewCellEventArgs(1, -1)})
        Assert.Equal("rem C:\tool.exe", GetKey(Registry.CurrentUser, RunKey, "Tool"))
    End Sub
End Class
