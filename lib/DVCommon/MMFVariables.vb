''' <summary>
''' The settings the client's processes share while they run (the client, its PDF editor and the
''' Explorer extension): CD burning choices, the PDF editor's window and panel layout, printing,
''' and what a double click on a vault file in an Open dialog does.
''' </summary>
<Serializable()>
Public Class MMFVariables
    Public BURNINGDEVICE As String = "-1"
    Public CDWRITESPEED As String = ""
    Public DVDWRITESPEED As String = ""
    Public VERIFYDATA As String = "TRUE"
    Public SHOWCDFORM As String = "TRUE"
    Public PDFEDITORSIZE As String = ""
    Public PDFEDITPROFILE As String = "V11"
    Public PRINTOPTIONS As String = "False"
    Public KEEPCHECKOUT As String = "False"
    Public ONDBLCLICKCHECKOUTFILE As String = "False"
End Class
