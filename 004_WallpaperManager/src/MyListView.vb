''' <summary>The list view that frmMain shows its wallpapers in.</summary>
Public Class MyListView
    Inherits ListView
End Class
