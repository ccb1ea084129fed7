''' <summary>
''' Sets the Windows desktop wallpaper from an image path and a chosen layout, and also provides a
''' small helper for reading, writing and deleting string values under a registry subkey.
''' Wallpaper.Change first records the layout as two string values under the current user's Control
''' Panel\Desktop key. It then makes sure a bitmap exists by saving any non-.bmp image as a .bmp
''' beside the source. Finally it passes that bitmap path to the Win32 SystemParametersInfo call.
''' </summary>
Public Class Registry
    Private _Reg As Microsoft.Win32.RegistryKey

    Public Function GetString(ByRef hKey As Microsoft.Win32.RegistryKey, ByRef strPath As String, ByRef strValue As String) As String
        _Reg = hKey.OpenSubKey(strPath, True)
        If Not _Reg Is Nothing Then
            ' A missing value falls back to the Integer 0, which CType turns into "0". If the
            ' subkey itself is missing, the function returns Nothing.
            GetString = CType(_Reg.GetValue(strValue, 0), String)
            _Reg.Close()
        End If
    End Function


    ''' <summary>
    ''' Returns nothing useful, and does nothing at all when the subkey cannot be opened.
    ''' </summary>
    Public Function SetString(ByRef hKey As Microsoft.Win32.RegistryKey, ByRef strPath As String, ByRef strValue As String, ByRef strData As String)
        _Reg = hKey.OpenSubKey(strPath, True)
        If Not _Reg Is Nothing Then
            _Reg.SetValue(strValue, strData)
            _Reg.Flush()
            _Reg.Close()
        End If
    End Function

    Public Function DeleteValue(ByRef hKey As Microsoft.Win32.RegistryKey, ByRef strPath As String, ByRef strValue As String)
        _Reg = hKey.OpenSubKey(strPath, True)
        If Not _Reg Is Nothing Then
            ' Passing False means a value that doesn't exist is not treated as an error.
            _Reg.DeleteValue(strValue, False)
            _Reg.Close()
        End If
    End Function
End Class

Public Class Wallpaper

    ''' <summary>
    ''' The ANSI alias means lpvParam is marshalled as an ANSI string.
    ''' </summary>
    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer

#Region " Properties Enum "

    Enum WallpaperStyle
        Centered
        Tiled
        Stretched
    End Enum

#End Region

#Region " Declarations Registry Key "

    Private _RegKey As Microsoft.Win32.RegistryKey

#End Region

#Region " Declarations Wallpaper "

    ''' <summary>
    ''' Action 20 sets the desktop wallpaper. The two flags below save the setting to the user
    ''' profile and broadcast the change to other windows.
    ''' </summary>
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = &H1
    Private Const SPIF_SENDWININICHANGE As Integer = &H2

    Private _PictureBmp As String
    Private _imgPicture As System.Drawing.Image

#End Region

#Region " Function Wallpaper Change "

    ''' <summary>
    ''' A Nothing path returns silently and a missing file shows a warning. Any exception during the
    ''' change is caught and reported by the same error dialog.
    ''' </summary>
    Public Function Change(ByVal PicturePath As String, ByVal wpStyle As WallpaperStyle)
        ' change the wallpaper to the given PicturePath

        If PicturePath Is Nothing Then
            Exit Function
        End If

        If System.IO.File.Exists(PicturePath) Then
            Try

                ' open the registry key
                _RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)

                ' write the wallpaper options
                ' "WallpaperStyle" = "0" and "TileWallpaper" = "0" -> Centered
                ' "WallpaperStyle" = "0" and "TileWallpaper" = "1" -> Tiled
                ' "WallpaperStyle" = "2" and "TileWallpaper" = "0" -> Stretched
                Select Case wpStyle
                    Case WallpaperStyle.Centered
                        _RegKey.SetValue("TileWallpaper", "0")
                        _RegKey.SetValue("WallpaperStyle", "0")
                    Case WallpaperStyle.Tiled
                        _RegKey.SetValue("TileWallpaper", "1")
                        _RegKey.SetValue("WallpaperStyle", "0")
                    Case WallpaperStyle.Stretched
                        _RegKey.SetValue("TileWallpaper", "0")
                        _RegKey.SetValue("WallpaperStyle", "2")
                End Select

                ' write entries to the registry
                _RegKey.Flush()

                ' close the reg key
                _RegKey.Close()

                ' get file info
                Dim fi As New System.IO.FileInfo(PicturePath)

                ' Extension includes the dot, and lowercasing lets ".BMP" match too.
                If fi.Extension.ToLower = ".bmp" Then
                    ' file is bmp
                    _PictureBmp = PicturePath
                Else
                    ' convert to bmp
                    ' load file
                    Me._imgPicture = System.Drawing.Bitmap.FromFile(PicturePath, True)
                    ' change extension
                    Me._PictureBmp = System.IO.Path.ChangeExtension(PicturePath, "bmp")
                    ' save for kicks ;-)
                    Me._imgPicture.Save(Me._PictureBmp, System.Drawing.Imaging.ImageFormat.Bmp)
                    ' Disposing after the save releases the file that FromFile opened.
                    Me._imgPicture.Dispose()
                End If

                ' change wallpaper
                SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, _PictureBmp, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)

            Catch ex As Exception
                MessageBox.Show("Unable to set wallpaper.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("Invalid picture path", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Function

#End Region

End Class

''' <summary>
''' Declares no members; the wallpaper logic lives in the classes above.
''' </summary>
Public Class Form1

End Class
