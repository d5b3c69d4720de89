Imports System.Windows.Forms
Imports Xunit

' frmPdfPswd, as the PDF editor's authorization callback asks with it for a protected PDF's open
' password: the right password opens the document without a warning.
Public Class FormsNZ_A_PdfPassword
    <Fact>
    Public Sub RightPasswordOpensTheDocument()
        Start()
        Dim strFile As String = NewPdf("salaries")
        Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify)
            doc.SecuritySettings.UserPassword = "s3cret"
            doc.Save(strFile)
        End Using
        ' The editor instance as the main window starts it (PXV_InstClass, Init, its PXC extension).
        Dim inst As Object = Activator.CreateInstance(Type.GetType("PDFXEdit.PXV_InstClass, PDFXEdit"))
        inst.Init(Nothing, "", Nothing, Nothing, Nothing, 0, Nothing)
        Dim pxc As Object = inst.GetExtension("PXC")
        OnDialog("frmPdfPswd") = Sub(f)
                                     Dim dlg = DirectCast(f, ZenriMex.frmPdfPswd)
                                     dlg.Textbox1.Text = "s3cret"
                                     dlg.btnok.PerformClick()
                                 End Sub
        Dim auth As New ZenriMex.AuthCallback
        Dim pdf As Object = pxc.OpenDocumentFromFile(strFile, auth)
        Assert.NotNull(pdf)
        Assert.False(auth.blnpswd_notGiven)
        Assert.Empty(Messages)
    End Sub
End Class
