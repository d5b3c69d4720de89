''' <summary>
''' How the desktop drop folder looks and behaves: whether it is shown, kept on top of other
''' windows, its size (28, 36 or 44 pixels), colour and place on the screen. A new one has the
''' settings of a first start (New Point(100, 5) marks a place not chosen yet); the client keeps
''' them in the registry.
''' </summary>
Public Class dvDropfolder
    Public Property EnableDropFolder As Boolean = True
    Public Property AlwaysOnTop As Boolean = True
    Public Property FolderSize As Integer = 44
    Public Property BgColor As Color = Color.Gainsboro
    Public Property FolderLocation As Point = New Point(100, 5)
End Class
