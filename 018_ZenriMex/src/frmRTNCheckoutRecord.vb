''' <summary>
''' Form whose load handler does nothing; construction only initializes its designer components.
''' </summary>
Public Class frmRTNCheckoutRecord

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmRTNCustFieldsValuers_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub
End Class
