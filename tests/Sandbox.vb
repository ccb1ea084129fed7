<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs in a temporary folder, with Mono's registry there too: ./run test gives the test
''' run a temporary HOME (HKEY_CURRENT_USER) and MONO_REGISTRY_PATH (HKEY_LOCAL_MACHINE).
''' </summary>
Public Module Sandbox
    Public Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>A new empty working folder, after checking that the registry is not the user's.</summary>
    Public Function NewFolder() As String
        Dim temp As String = Path.GetTempPath()
        If Not Environment.GetFolderPath(Environment.SpecialFolder.Personal).StartsWith(temp.TrimEnd("/"c)) OrElse
           Not ("" & Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")).StartsWith(temp.TrimEnd("/"c)) Then
            Throw New InvalidOperationException("HOME and MONO_REGISTRY_PATH must be temporary folders: run ./run test")
        End If
        Dim folder As String = Path.Combine(temp, Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    ''' <summary>Makes a key hold just the given name and data pairs.</summary>
    Public Sub SetKey(hive As RegistryKey, name As String, ParamArray values() As String)
        hive.DeleteSubKeyTree(name, False)
        Using key As RegistryKey = hive.CreateSubKey(name)
            For i As Integer = 0 To values.Length - 1 Step 2
                key.SetValue(values(i), values(i + 1))
            Next
        End Using
    End Sub

    Public Function GetKey(hive As RegistryKey, name As String, value As String) As Object
        Using key As RegistryKey = hive.OpenSubKey(name)
            Return key.GetValue(value)
        End Using
    End Function
End Module

''' <summary>
''' Answers each modal window (a message box, a file dialog) that opens while the test pumps events,
''' and keeps their captions. The optional action answers it in place of the reply.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Captions As New List(Of String)
    Private ReadOnly reply As DialogResult
    Private ReadOnly onOpen As Action(Of Form)
    Private WithEvents poll As New Timer With {.Interval = 50}

    Public Sub New(Optional reply As DialogResult = DialogResult.OK, Optional onOpen As Action(Of Form) = Nothing)
        Me.reply = reply
        Me.onOpen = onOpen
        poll.Start()
    End Sub

    Private Sub poll_Tick(sender As Object, e As EventArgs) Handles poll.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If open.Modal AndAlso open.Visible Then
                Captions.Add(open.Text)
                If onOpen Is Nothing Then open.DialogResult = reply Else onOpen(open)
            End If
        Next
    End Sub

    ''' <summary>Pumps events until done holds, for ten seconds at the most.</summary>
    Public Shared Sub WaitFor(done As Func(Of Boolean))
        Dim until As DateTime = DateTime.Now.AddSeconds(10)
        Do Until done() OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        poll.Dispose()
    End Sub
End Class
