''' <summary>
''' Runs recyclebin.exe as a separate Mono process against a made-up trash in a fresh folder, and
''' checks that it empties the trash's files and info folders, nested folders included, and exits
''' with 0, also when no trash exists at all.
''' </summary>
Public Class RecycleBinTests

    ''' <summary>Starts recyclebin.exe under Mono as ./run does, with its trash in data, and waits for it to end.</summary>
    Private Shared Function RunRecycleBin(data As String) As Process
        ' UseShellExecute must be False for the environment variables below to reach the child;
        ' XDG_DATA_HOME puts the trash at data/Trash.
        Dim start As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "recyclebin.exe")) With {.UseShellExecute = False}
        start.EnvironmentVariables("XDG_DATA_HOME") = data
        start.EnvironmentVariables("HOME") = data
        Dim program As Process = Process.Start(start)
        ' A program that hangs is left running after 30 seconds, and HasExited then fails the test
        ' instead of blocking it.
        program.WaitForExit(30000)
        Return program
    End Function

    <Fact>
    Public Sub Start_empties_the_trash_and_ends()
        Dim data As String = NewFolder()
        Dim files As String = Path.Combine(data, "Trash", "files")
        Directory.CreateDirectory(Path.Combine(files, "folder", "inner"))
        File.WriteAllText(Path.Combine(files, "note.txt"), "note")
        File.WriteAllText(Path.Combine(files, "folder", "inner", "deep.txt"), "deep")
        Directory.CreateDirectory(Path.Combine(data, "Trash", "info"))
        File.WriteAllText(Path.Combine(data, "Trash", "info", "note.txt.trashinfo"), "[Trash Info]")

        Dim program As Process = RunRecycleBin(data)
        Assert.True(program.HasExited)
        Assert.Equal(0, program.ExitCode)
        ' GetFileSystemEntries throws on a missing folder, so these checks also require both
        ' folders to be kept and only emptied.
        Assert.Empty(Directory.GetFileSystemEntries(files))
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(data, "Trash", "info")))
    End Sub

    <Fact>
    Public Sub No_trash_at_all_is_no_error()
        Dim program As Process = RunRecycleBin(NewFolder())
        Assert.True(program.HasExited)
        Assert.Equal(0, program.ExitCode)
    End Sub
End Class
