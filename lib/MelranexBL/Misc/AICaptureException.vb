''' <summary>An AI capture that could not be done (no AI service set up, or the service refused or
''' failed); its message is shown to the user.</summary>
Public Class AICaptureException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
