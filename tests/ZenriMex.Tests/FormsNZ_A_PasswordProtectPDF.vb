Imports System.Windows.Forms
Imports Xunit

' frmPasswordProtectPDF (Password Protect on a PDF, as the main window opens it on the downloaded
' copy): the copy then opens only with the password given.
Public Class FormsNZ_A_PasswordProtectPDF
    <Fact>
    Public Sub CopyOpensOnlyWithThePassword()
        Start()
        Dim strFile As String = NewPdf("salaries")
        OnDialog("DialogForm") = Sub(f) f.DialogResult = DialogResult.Cancel
        Using frm As New ZenriMex.frmPasswordProtectPDF(strFile)
            Assert.False(frm.IsPDFPasswordProtected())
            frm.Show()
            frm.chkPsswd.Checked = True
            frm.txtPassword.Text = "open4me"
            frm.btnSaveAs.PerformClick()
        End Using
        Assert.ThrowsAny(Of Exception)(Sub() PdfSharp.Pdf.IO.PdfReader.Open(strFile, "wrong", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).Dispose())
        Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strFile, "open4me", PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Assert.Equal(1, doc.PageCount)
        End Using
    End Sub

    <Fact>
    Public Sub WatermarkLeavesNoUnprotectedCopyBesideIt()
        Start()
        Dim strFile As String = NewPdf("salaries")
        Dim original() As Byte = IO.File.ReadAllBytes(strFile)
        OnDialog("DialogForm") = Sub(f) f.DialogResult = DialogResult.Cancel
        Using frm As New ZenriMex.frmPasswordProtectPDF(strFile)
            Assert.False(frm.IsPDFPasswordProtected())
            frm.Show()
            frm.chkWatermark.Checked = True
            frm.txtWatermark.Text = "CONFIDENTIAL"
            frm.btnSaveAs.PerformClick()
        End Using
        Assert.NotEqual(original, IO.File.ReadAllBytes(strFile))
        ' the watermarked copy made on the way is not left unprotected beside the file
        Assert.Equal({strFile}, IO.Directory.GetFiles(IO.Path.GetDirectoryName(strFile)))
    End Sub
End Class
