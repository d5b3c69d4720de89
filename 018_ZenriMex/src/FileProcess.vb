''' <summary>
''' A checked-out document being worked on in the check-out folder, as the client remembers it
''' (LiteDBOperation): its local path, the vault document, the program that has it open, whether it
''' is open, the hash of its content when checked out and when the file was last written.
''' </summary>
Public Class FileProcess
    Public Property Id As Integer
    Public Property FilePath As String
    Public Property FileID As String
    Public Property FileName As String
    Public Property ProcessID As Integer
    Public Property SID As String
    Public Property IsOpen As Boolean
    Public Property HashCodeB As String
    Public Property LastModified As Date
End Class
