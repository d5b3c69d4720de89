''' <summary>
''' Holds the font, color, name and text chosen for a stamp.
''' </summary>
Public Class SelectedStamp
    Public Property Font As Font
    Public Property FontColor As Color
    Public Property StampName As String
    Public Property StampText As String
End Class
