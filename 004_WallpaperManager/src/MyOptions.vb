''' <summary>How often the wallpaper turns to the next one in the list.</summary>
Public Enum WallpaperChange
    Never
    Everyday
End Enum

''' <summary>The options that frmMain and frmOptions share.</summary>
Public Module MyOptions
    Public WallpaperSet As WallpaperChange
End Module
