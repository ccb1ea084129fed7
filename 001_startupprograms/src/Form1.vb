Imports Microsoft.Win32

Public Class Form1

    Dim regKeyCU As RegistryKey = Registry.CurrentUser
    Dim regKeyLM As RegistryKey = Registry.LocalMachine
    Dim regShell As RegistryKey ' write/read access
    Structure StartupPrograms
        Dim path As String
        Dim active As Boolean
    End Structure
    Dim SP As New List(Of StartupPrograms)


    'function Read startup programs into memory
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        readSP()
        loadGrid()

        btnDisable.Enabled = checkRegistry(False)
        ' This must come after the checkRegistry(False) call, which clears btnRestore.
        btnRestore.Enabled = checkRegistry(True)
    End Sub
    'Disable all programs
    Private Sub btnDisable_Click(sender As Object, e As EventArgs) Handles btnDisable.Click
        'disable current user and local machine
        disableSP(True)
        'updated the screen to show that the users selection has been maded
        readSP()
        'Update Grid
        loadGrid()
        'has disbile regirstry to be done
        btnDisable.Enabled = checkRegistry(False)
        btnRestore.Enabled = checkRegistry(True)
    End Sub

    ' Restore all disabled Programs
    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click

        disableSP(False)
        'Read the registry
        readSP()
        loadGrid()

        btnRestore.Enabled = checkRegistry(True)  'sets the restore button to false when restore finished
        btnDisable.Enabled = checkRegistry(False)
    End Sub
    'track checkbox selection per row
    Private Sub dgv1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv1.CellContentClick
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            Dim path As String 'path is the program name from the registry
            path = dgv1.Rows(e.RowIndex).Cells(0).Value.ToString
            ' CellContentClick fires before the edit is committed, so EditedFormattedValue holds
            ' the state the user just clicked to, not the stored value.
            If dgv1.Rows(e.RowIndex).Cells(1).EditedFormattedValue = True Then  'if program is check then make active in registry
                'current user
                Dim command As String
                ' Opening the machine hive for writing needs rights to change it.
                regShell = regKeyCU.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                command = regShell.GetValue(path)
                ' Dropping three characters and trimming undoes the "rem " prefix, e.g. "rem
                ' C:\a.exe" becomes " C:\a.exe" and then "C:\a.exe". A name missing from this hive
                ' reads as Nothing, whose Left is "", so it is left alone.
                If Strings.Left(command, 3) = "rem" Then regShell.SetValue(path, Strings.Right(command, command.Length - 3).Trim)
                regShell.Close()
                'local machine
                regShell = regKeyLM.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                command = regShell.GetValue(path)
                If Strings.Left(command, 3) = "rem" Then regShell.SetValue(path, Strings.Right(command, command.Length - 3).Trim)
                regShell.Close()
                btnRestore.Enabled = checkRegistry(True) 'is there any to restore
            Else 'else is it active then make not active
                'current user
                Dim command As String
                regShell = regKeyCU.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                command = regShell.GetValue(path)
                ' The empty check skips names that exist only in the other hive, so no value is
                ' created here.
                If command <> "" And Not Strings.Left(command, 3) = "rem" Then regShell.SetValue(path, "rem " + command)
                regShell.Close()
                'local machine
                regShell = regKeyLM.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                command = regShell.GetValue(path)
                If command <> "" And Not Strings.Left(command, 3) = "rem" Then regShell.SetValue(path, "rem " + command)
                regShell.Close()

                btnRestore.Enabled = checkRegistry(True) 'is there any to restore
            End If
            ' Moving the current cell commits the checkbox edit at once, so the new state shows
            ' without the user having to leave the cell.
            dgv1.CurrentCell = dgv1.Rows(e.RowIndex).Cells(1) 'Forces commited change so you dont have to change focus
        End If
    End Sub

    ' read the registry for startup programs managed by this program
    Private Sub readSP()
        ' Registry access : HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run 
        Dim path As String 'path is the program name from the registry
        Dim command As String 'command is the actual command to run the program in the registry
        ' Each read starts over so the list does not gather duplicates.
        SP.Clear()
        'read current user
        regShell = regKeyCU.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
        For Each path In regShell.GetValueNames
            ' The unnamed default value of the Run key is not listed.
            If Not path = "" Then
                Dim row As New StartupPrograms
                row.path = path
                ' The command is lowercased so that ".exe", "rem" and "rundll32" match whatever
                ' case the registry holds.
                command = CStr(regShell.GetValue(path)).ToLower
                'this is a bit of an estimation as any program that use run in the registry maybe .dll and not .exe
                If command.Contains(".exe") And Not Strings.Left(command, 3) = "rem" Or Strings.Left(command, 8) = "rundll32" Then row.active = True 'check for 'rem' disabled app
                'if we have any already disabled we should be able to restore the registry to previous settings
                If Strings.Left(command, 3) = "rem" Then btnRestore.Enabled = True : row.active = False
                SP.Add(row)
            End If
        Next
        regShell.Close()
        'read local machine
        regShell = regKeyLM.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", False)
        For Each path In regShell.GetValueNames
            If Not path = "" Then
                Dim row As New StartupPrograms
                row.path = path
                command = CStr(regShell.GetValue(path)).ToLower
                'this is a bit of an estimation as any program that use run in the registry maybe .dll and not .exe
                If command.Contains(".exe") And Not Strings.Left(command, 3) = "rem" Or Strings.Left(command, 8) = "rundll32" Then row.active = True 'check for 'rem' disabled app
                'if we have any already disabled we should be able to restore the registry to previous settings
                If Strings.Left(command, 3) = "rem" Then btnRestore.Enabled = True : row.active = False
                SP.Add(row)
            End If
        Next
        regShell.Close()
    End Sub

    Private Function checkRegistry(restore As Boolean) As Boolean
        ' This clears btnRestore as a side effect, so a caller must assign btnRestore after any
        ' call to this function.
        btnRestore.Enabled = False
        'read current user
        Dim path As String 'path is the program name from the registry
        Dim command As String
        regShell = regKeyCU.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
        For Each path In regShell.GetValueNames
            If Not path = "" Then
                command = CStr(regShell.GetValue(path)).ToLower
                ' And binds tighter than Or: true when restoring and an entry has rem, or when
                ' disabling and an entry lacks it.
                If restore And Strings.Left(command, 3) = "rem" Or (Not restore) And Not Strings.Left(command, 3) = "rem" Then
                    regShell.Close()
                    Return True
                End If
            End If
        Next
        regShell.Close()
        'read local machine
        regShell = regKeyLM.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", False)
        For Each path In regShell.GetValueNames
            If Not path = "" Then
                command = CStr(regShell.GetValue(path)).ToLower
                If restore And Strings.Left(command, 3) = "rem" Or (Not restore) And Not Strings.Left(command, 3) = "rem" Then
                    regShell.Close()
                    Return True
                End If
            End If
        Next
        regShell.Close()
        Return False
    End Function

    Private Sub disableSP(disable As Boolean)

        'current user
        Dim path As String 'path is the program name from the registry
        Dim command As String
        regShell = regKeyCU.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        For Each path In regShell.GetValueNames
            If Not path = "" Then
                command = regShell.GetValue(path)
                If disable And Not Strings.Left(command, 3) = "rem" Then
                    regShell.SetValue(path, "rem " + command) 'change the registry 'rem' disables the start up setting
                ElseIf Not disable And Strings.Left(command, 3) = "rem" Then
                    regShell.SetValue(path, Strings.Right(command, command.Length - 3).Trim) 'change the registry 'rem' disables the start up setting
                End If
            End If
        Next
        regShell.Close()
        'local machine
        regShell = regKeyLM.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
        For Each path In regShell.GetValueNames
            If Not path = "" Then
                command = regShell.GetValue(path)
                If disable And Not Strings.Left(command, 3) = "rem" Then
                    regShell.SetValue(path, "rem " + command) 'change the registry 'rem' disables the start up setting
                ElseIf Not disable And Strings.Left(command, 3) = "rem" Then
                    regShell.SetValue(path, Strings.Right(command, command.Length - 3).Trim) 'change the registry 'rem' disables the start up setting
                End If
            End If
        Next
        regShell.Close()

    End Sub

    Private Sub loadGrid()
        Dim ds As DataSet
        Dim writer As New System.Xml.Serialization.XmlSerializer(GetType(List(Of StartupPrograms)))
        ' The list goes through SP.xml in the working directory, which is overwritten each load.
        ' ReadXml then builds a table whose path and active columns hold the strings that Column2
        ' compares against "true" and "false"; an empty list gives no table, and the grid stays empty.
        Dim file As New System.IO.FileStream("SP.xml", IO.FileMode.Create)
        writer.Serialize(file, SP)
        file.Close()
        ds = New DataSet()
        ds.ReadXml("SP.xml")
        ' Unbinding first makes the grid drop the old table before the new one is bound.
        dgv1.DataSource = Nothing
        dgv1.Update()
        ' Only the designer columns are shown, matched to the "path" and "active" fields by
        ' DataPropertyName.
        dgv1.AutoGenerateColumns = False
        If ds.Tables.Count > 0 Then dgv1.DataSource = ds.Tables(0)
        dgv1.Update()
    End Sub

End Class
