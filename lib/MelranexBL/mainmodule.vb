''' <summary>
''' What the business layer shares with its callers: the connection string the callers set before
''' they use any class, the AI capture results kept per file, and the favorites modes.
''' </summary>
Public Module mainmodule
    ''' <summary>The connection string of the document database. Callers set it first.</summary>
    Public ConnectionString As String = ""

    ''' <summary>AI capture results per source file path; each DataSet holds a META table whose AILID
    ''' names the capture log row.</summary>
    Public dsAICap As New Dictionary(Of String, DataSet)(StringComparer.OrdinalIgnoreCase)

    Public Enum FavoriteSaveMode
        ADD = 0
        DELETE = 1
    End Enum

    Public Enum FavoriteFillMode
        FolderOnly = 0
        SpecialFolder = 1
    End Enum
End Module
