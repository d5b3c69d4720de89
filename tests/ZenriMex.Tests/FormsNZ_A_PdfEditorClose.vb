Imports System.Windows.Forms
Imports Xunit

' frmPDFEditorClose, as the PDF editor asks with it when it closes on a checked-out PDF it did not
' change: "undo check-out" gives the document back.
Public Class FormsNZ_A_PdfEditorClose
    <Fact>
    Public Sub UndoCheckoutOnCloseGivesTheDocumentBack()
        StartClient()
        Dim strFolder As String = NewCabinet(Unique("Drawings"))
        Dim strFile As String = "FL" & New Random().Next(10000000, 99999999).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG, CHECKOUTBY, SECURITYID) " &
             "SELECT @ID, 'plan.pdf', FOLDERID, 'UR0001', 1, 'N', 1, 'UR0001', SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @FD", "ID", strFile, "FD", strFolder)
        OnDialog("frmPDFEditorClose") = Sub(f)
                                            DirectCast(f, ZenriMex.frmPDFEditorClose).rdoOption.SelectedIndex = 1
                                            f.DialogResult = DialogResult.OK
                                        End Sub
        Using frm As New ZenriMex.frmPdfEditor("\" & strFolder & "\" & strFile, NewPdf("ground floor"), False, "")
            frm.Show()
            frm.Close()
        End Using
        Assert.Equal("", Scalar("SELECT CHECKOUTBY FROM CONTAINER WHERE FILEID = @ID", "ID", strFile))
    End Sub
End Class
