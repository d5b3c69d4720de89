Imports System.Windows.Forms
Imports Xunit

' The main window's PDF tools: a PDF document of the grid password-protected through
' the grid's pop-up item; the copy the window takes out opens only with that password.
Public Class MainTests_B_Pdf
    <Fact>
    Public Sub PasswordProtectOfTheGridLocksTheDocumentsCopy()
        Using w As New MainBWindow("PDF tools")
            Dim strName As String = Unique("Contract").Replace(" ", "_") & ".pdf"
            Dim strId As String = w.AddDocument(strName, IO.File.ReadAllBytes(NewPdf("page one")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            OnDialog("frmPasswordProtectPDF") =
                Sub(f)
                    Dim frm As ZenriMex.frmPasswordProtectPDF = CType(f, ZenriMex.frmPasswordProtectPDF)
                    frm.chkPsswd.Checked = True
                    frm.txtPassword.Text = "Secret#42"
                    OnDialog("DialogForm") = Sub(d) d.DialogResult = DialogResult.Cancel
                    frm.BeginInvoke(New Action(Sub() frm.btnSaveAs.PerformClick()))
                End Sub
            w.Frm.popmnuPswdProtectPDF.PerformClick()

            ' the copy taken out: the download folder, the document's path in the vault
            Dim strCopy As String = IO.Path.Combine(ZenriMex.MainModule.strDownloadPath, ZenriMex.MainModule.GetPath(strId, "N").Split(">"c)(1).Replace("\", "/"))
            Assert.True(IO.File.Exists(strCopy))
            Assert.ThrowsAny(Of Exception)(Sub() PdfSharp.Pdf.IO.PdfReader.Open(strCopy, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).Dispose())
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strCopy, "Secret#42", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(1, doc.PageCount)
            End Using
        End Using
    End Sub
End Class
