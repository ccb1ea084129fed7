' On load, the form empties the recycle bin through shell32 with no confirmation prompt, refreshes
' the bin's icon and then exits the application. A separate query helper fills a SHQUERYRBINFO
' from the shell and turns it into a details value holding the item count and a size text scaled
' to mb, kb or bytes.
Imports System.Runtime.InteropServices

Public Class Form1

    Private Declare Auto Function SHEmptyRecycleBin Lib "shell32.dll" Alias "SHEmptyRecycleBinA" _
      (ByVal hwnd As Integer, ByVal pszRootPath As String, _
       ByVal dwFlags As Integer) As Long

    Private Declare Auto Function SHQueryRecycleBin Lib "shell32.dll" Alias "SHQueryRecycleBinA" _
      (ByVal pszRootPath As String, ByRef pSHQueryRBInfo As _
      SHQUERYRBINFO) As Long

    Private Declare Auto Function SHUpdateRecycleBinIcon Lib "shell32.dll" () As Long

    ''' <summary>
    ''' These are bit flags that can be combined with Or; EmptyRecycleBin passes only the
    ''' no-confirmation bit.
    ''' </summary>
    Private Const SHERB_NOCONFIRMATION As Long = &H1
    Private Const SHERB_NOPROGRESSUI As Long = &H2
    Private Const SHERB_NOSOUND As Long = &H4

    Private Structure ULARGE_INTEGER
        Dim LowPart As UInt32
        Dim HighPart As UInt32
    End Structure

    ''' <summary>
    ''' cbSize must hold the marshalled size of this structure before SHQueryRecycleBin is called.
    ''' </summary>
    Private Structure SHQUERYRBINFO
        Dim cbSize As Integer
        Dim i64Size As ULARGE_INTEGER
        Dim i64NumItems As ULARGE_INTEGER
    End Structure

    Private Structure details
        Dim numberOFitems As Integer
        Dim itemsSize As String
    End Structure

    Private Sub EmptyRecycleBin()
        Dim hwnd As Integer = Me.Handle.ToInt32()
        Dim pszRootPath As String = ""
        Dim dwFlags As Integer = Form1.SHERB_NOCONFIRMATION

        SHEmptyRecycleBin(hwnd, pszRootPath, dwFlags)

        ' Refreshing the icon after emptying lets the bin's icon match its new state.
        SHUpdateRecycleBinIcon()

    End Sub

    Private Function GetRecycleBinCount() As details
        Dim ret As New details

        Try
            Dim queryInfo As SHQUERYRBINFO

            queryInfo.cbSize = Marshal.SizeOf(queryInfo)

            Dim pszRootPath As String = ""


            SHQueryRecycleBin(pszRootPath, queryInfo)

            ' Only the low 32 bits of the item count are kept.
            ret.numberOFitems = queryInfo.i64NumItems.LowPart

            ' The size joins both halves. Example: 3,145,728 bytes gives "3 mb"; 2,048 gives "2 kb".
            Dim size As ULong = CULng(queryInfo.i64Size.HighPart) << 32 Or queryInfo.i64Size.LowPart
            If size >= 1024 * 1024 Then
                ret.itemsSize = Format(size / (1024 * 1024), "###,###,###") & " mb"
            ElseIf size >= 1024 Then
                ret.itemsSize = Format(size / (1024), "###,###,###") & " kb"
            Else
                ' Sizes under 1024 stay unscaled, so 512 gives "512 bytes".
                ret.itemsSize = size & " bytes"
            End If
            Return ret
        Catch ex As Exception
            ' After the message, the function returns a default details with zero items and no
            ' size text.
            MessageBox.Show(ex.ToString)
        End Try

    End Function

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.EmptyRecycleBin()
        ' Emptying runs first, and then Exit ends the application from inside the Load handler.
        Application.Exit()
    End Sub

    Private Sub btnEmpty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The /n switch opens a new Explorer window at the shell folder named by that class ID.
        Process.Start("explorer.exe", "/n, ::{645FF040-5081-101B-9F08-00AA002F954E}")
    End Sub


End Class
