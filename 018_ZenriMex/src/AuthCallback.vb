' Prompts for the password of an encrypted PDF when the PDFXEdit SDK calls AuthDoc. It shows
' frmPdfPswd and passes the trimmed entry to AuthorizeWithPassword. The outcome goes into public
' flags for the caller to read once the call returns: blnpswd_notGiven means the dialog was
' dismissed, and blnpdfpassnotvalid means the password was refused or the SDK threw.
Imports DVCommon
Imports DevExpress.XtraEditors

Friend Class AuthCallback : Implements PDFXEdit.IPXC_DocAuthCallback

    ''' <summary>
    ''' Set to True only when the dialog closes without OK. The constructor sets it back to False.
    ''' </summary>
    Public blnpswd_notGiven As Boolean
    Dim STATUS As PDFXEdit.PXC_PermStatus
    Public blnpdfflag_Assigned As Boolean = False
    Dim PDFFLAG As PDFXEdit.PXC_PermsFlags
    Dim PDFPERMISSION As PDFXEdit.PXC_SecurityPermissions
    ''' <summary>
    ''' Nothing in this class resets it, so a reused instance keeps True after one bad attempt.
    ''' </summary>
    Public blnpdfpassnotvalid As Boolean = False

    Sub New()
        blnpswd_notGiven = False
    End Sub

    ''' <summary>
    ''' Shows the dialog once per call. A wrong password triggers a warning, sets blnpdfpassnotvalid
    ''' and leaves the document unauthorized.
    ''' </summary>
    Public Sub AuthDoc(ByVal pDoc As PDFXEdit.IPXC_Document, ByVal nFlags As UInteger) Implements PDFXEdit.IPXC_DocAuthCallback.AuthDoc
        Try


            ' The Using block disposes the form on every exit, including the early Return and Exit
            ' Sub.
            Using pdfpassword As New frmPdfPswd(pDoc)
            If pdfpassword.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    If Not pDoc Is Nothing Then
                        Try
                            ' Any status other than Perm_ReqGranted counts as a failure. Leading
                            ' and trailing spaces typed in the box are ignored.
                            If pDoc.AuthorizeWithPassword(pdfpassword.Textbox1.Text.Trim) <> PDFXEdit.PXC_PermStatus.Perm_ReqGranted Then
                                XtraMessageBox.Show(Message("A211"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                blnpdfpassnotvalid = True
                            Else

                                ' On success both flags are left as they were.
                                Return
                            End If

                        Catch invalidpassword As Exception
                            ' An SDK exception is treated as a wrong password and also
                            ' sets blnpdfpassnotvalid.
                            XtraMessageBox.Show(Message("A211"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            pdfpassword.Close()
                            blnpdfpassnotvalid = True
                            Exit Sub
                        End Try

                    End If
                Catch ex As Exception
                    WriteLogError(LogLocation.Runtime, ex)
                End Try
            Else
                ' Cancel or closing the window skips the SDK call entirely.
                pdfpassword.Close()
                blnpswd_notGiven = True

            End If
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.Runtime, ex)
        End Try
    End Sub

End Class
