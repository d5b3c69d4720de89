' Implements the PDFXEdit document authentication callback. When the library calls AuthDoc with a
' non-null document, the class only sets PassProtec to True and logs any exception. The other
' public flags and the status and permission fields keep their initial values.
Imports DevExpress.Utils.Paint
Imports DVCommon.ModMain
Public Class AuthCallback_Pwd_PDF
    Implements PDFXEdit.IPXC_DocAuthCallback

    ''' <summary>
    ''' These public flags are for callers to read after authentication runs; AuthDoc sets only
    ''' PassProtec.
    ''' </summary>
    Public blnpswd_notGiven As Boolean = False
    Public blnpdfflag_Assigned As Boolean = False
    Public blnpdfpassnotvalid As Boolean = False
    Public PassProtec As Boolean = False
    Public STATUS As PDFXEdit.PXC_PermStatus
    Private PDFFLAG As PDFXEdit.PXC_PermsFlags
    Private PDFPERMISSION As PDFXEdit.PXC_SecurityPermissions

    Public Sub AuthDoc(pDoc As PDFXEdit.IPXC_Document, nFlags As UInteger) Implements PDFXEdit.IPXC_DocAuthCallback.AuthDoc
        Try
            Try
                If Not pDoc Is Nothing Then
                    PassProtec = True
                End If
            Catch ex As Exception
                WriteLogError(LogLocation.Client, ex)
            End Try
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)

        End Try
    End Sub

End Class
