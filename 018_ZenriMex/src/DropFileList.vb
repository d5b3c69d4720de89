''' <summary>A file printed to the PDF printer's folder and filed into the vault, waiting to be deleted there.</summary>
Public Class DropFileList
    Public Property SourceFilePath As String
    Public Property SourceFileName As String
    Public Property FileSize As Long
    ''' <summary>The vault document it was filed as, and where.</summary>
    Public Property DVFileID As String
    Public Property DVLocation As String
End Class
