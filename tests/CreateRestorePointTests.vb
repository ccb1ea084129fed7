Imports System.Reflection
Imports CreateRestorePoint

''' <summary>
''' xUnit builds a new instance for each test, so every test gets its own folder as HOME, its own
''' points file and a fresh MainForm, which Dispose releases.
''' </summary>
Public Class CreateRestorePointTests
    Implements IDisposable

    Private ReadOnly points As String
    Private ReadOnly form As New MainForm()

    Public Sub New()
        ' The srclient.dll stand-in keeps its restore points under HOME.
        Dim home As String = NewFolder()
        Environment.SetEnvironmentVariable("HOME", home)
        ' Each begin and end call shows up here as one line, such as "begin 1 type 14 Before the
        ' update" or "end 1", and the tests compare the whole file.
        points = Path.Combine(home, ".srclient-restore-points")
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Shared Sub ClickLink(link As LinkLabel)
        ' LinkLabel has no PerformClick, so the protected OnLinkClicked is called by reflection
        ' with the label's first link, raising LinkClicked as a user's click would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    <Fact>
    Public Sub Start_offers_the_seven_types_with_Checkpoint_chosen()
        Assert.Equal(7, form.comboBoxRestoreType.Items.Count)
        Assert.Equal("Checkpoint", form.comboBoxRestoreType.Text)
        Assert.Equal("System Checkpoint", form.textBoxDescription.Text)
    End Sub

    <Fact>
    Public Sub Choosing_a_type_puts_its_description_in_the_box()
        ' Index 4 of the combo is expected to be the device or driver type, whose description
        ' replaces the box's text.
        form.comboBoxRestoreType.SelectedIndex = 4
        Assert.Equal("Device or Driver Install", form.textBoxDescription.Text)
        ' No selection falls back to Checkpoint.
        form.comboBoxRestoreType.SelectedIndex = -1
        Assert.Equal("System Checkpoint", form.textBoxDescription.Text)
    End Sub

    <Fact>
    Public Sub Create_begins_and_ends_a_restore_point_of_the_chosen_type()
        form.comboBoxRestoreType.SelectedIndex = 2
        form.textBoxDescription.Text = " Before the update "
        Using answer As New Dialogs(DialogResult.OK)
            form.buttonCreateRestore.PerformClick()
            ' WaitFor keeps pumping events until the box has been seen, so the test holds even
            ' when the box opens only after PerformClick has returned.
            Dialogs.WaitFor(Function() answer.Captions.Count > 0)
            Assert.Equal({"Restore Point Created"}, answer.Captions)
        End Using
        ' Index 2 is recorded as type 14, the description without its outer spaces, and the end
        ' call carries the same sequence number 1 that the begin call got.
        Assert.Equal({"begin 1 type 14 Before the update", "end 1"}, File.ReadAllLines(points))
        Assert.Equal(100, form.ProgressBar1.Value)
        Assert.True(form.Button2.Enabled)
        ' A second click is expected to start the bar over from 0.
        form.buttonCreateRestore.PerformClick()
        Assert.Equal(0, form.ProgressBar1.Value)
    End Sub

    <Fact>
    Public Sub Learn_more_shows_the_instructions_and_Hide_Me_hides_them()
        ClickLink(form.LinkLabel1)
        Assert.True(form.labelInstructions.Visible)
        Assert.True(form.LinkLabel2.Visible)
        Assert.False(form.LinkLabel1.Visible)
        Assert.NotEmpty(form.labelInstructions.Text)
        ClickLink(form.LinkLabel2)
        Assert.False(form.labelInstructions.Visible)
        Assert.True(form.LinkLabel1.Visible)
    End Sub

    <Fact>
    Public Sub Restore_to_a_point_says_when_System_Restore_is_missing()
        Using answer As New Dialogs(DialogResult.OK)
            form.Button1.PerformClick()
            Assert.Equal({"Error"}, answer.Captions)
        End Using
    End Sub

    <Fact>
    Public Sub End_uses_the_sequence_number_that_begin_returned()
        Dim rp As New RestorePoint()
        ' Each StartRestore overwrites the single stored sequenceNumber, so after begins numbered
        ' 1 and 2, EndRestore ends only number 2.
        Assert.True(rp.StartRestore("first", RestorePoint.RestoreType.ApplicationInstall))
        Assert.True(rp.StartRestore("second", RestorePoint.RestoreType.ModifySettings))
        rp.EndRestore()
        Assert.Equal({"begin 1 type 0 first", "begin 2 type 12 second", "end 2"}, File.ReadAllLines(points))
    End Sub

    <Fact>
    Public Sub A_failed_call_returns_False()
        ' Pointing HOME at a folder that does not exist makes the call fail; StartRestore returns
        ' the call's result unchanged, so False comes back.
        Environment.SetEnvironmentVariable("HOME", Path.Combine(Path.GetDirectoryName(points), "missing"))
        Assert.False(New RestorePoint().StartRestore("lost", RestorePoint.RestoreType.Checkpoint))
    End Sub
End Class
