''' <summary>
''' Shows the shared WallpaperSet option as one check box: Load ticks it only for Everyday, and OK
''' writes Everyday or Never back to MyOptions before closing.
''' </summary>
Public Class frmOptions

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkEveryday.Checked = (MyOptions.WallpaperSet = WallpaperChange.Everyday)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If chkEveryday.Checked Then
            MyOptions.WallpaperSet = WallpaperChange.Everyday
        Else
            MyOptions.WallpaperSet = WallpaperChange.Never
        End If
        Me.Close()
    End Sub

End Class
