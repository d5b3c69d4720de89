''' <summary>
''' A host's session with the import library: making one runs MainModule.Main, so the database,
''' the logged-in user and the user's settings are there before the host sends its requests.
''' </summary>
Public Class SessionStart
    Public Sub New()
        MainModule.Main(New String(0) {})
    End Sub
End Class
