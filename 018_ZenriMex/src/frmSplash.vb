''' <summary>
''' frmSplash is the Form showing startuup splash background
''' </summary>
''' <remarks>This form contains nothing but has the splash screen image associated with BackgroundImage to prevent the splash screen from disappearing.</remarks>
Public Class frmSplash
End Class
