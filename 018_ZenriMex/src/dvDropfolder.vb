''' <summary>
''' The desktop drop folder's settings (frmDropFolder): where it sits, its size (28, 36 or 44),
''' its colour, whether it stays on top and whether it is shown. New settings place it at the
''' not-yet-placed point (100, 5).
''' </summary>
Public Class dvDropfolder
    Public Property FolderLocation As Point = New Point(100, 5)
    Public Property FolderSize As Integer = 36
    Public Property BgColor As Color = Color.Gainsboro
    Public Property AlwaysOnTop As Boolean = True
    Public Property EnableDropFolder As Boolean = True
End Class
