Imports System.Windows.Forms
Imports Xunit

' frmWatermarkPDF: the text is laid over every page of the PDF the dialog was opened on.
Public Class FormsNZ_WatermarkPDFTests
    <Fact>
    Public Sub WatermarkStandsOnEveryPage()
        Start()
        Dim strFile As String = NewPdf("alpha", "bravo")
        OnDialog("DialogForm") = Sub(f) f.DialogResult = DialogResult.Cancel
        Using frm As New ZenriMex.frmWatermarkPDF(strFile)
            Assert.False(frm.IsPDFPasswordProtected())
            frm.Show()
            frm.txtWatermark.Text = "CONFIDENTIAL"
            frm.btnSaveAs.PerformClick()
        End Using
        Using viewer As New GdPicture.GdViewer
            viewer.DisplayFromFile(strFile)
            Dim l, t, w, h As Single
            For intPage As Integer = 1 To 2
                Assert.True(viewer.PdfSearchText(intPage, "CONFIDENTIAL", 1, True, l, t, w, h))
            Next
        End Using
    End Sub
End Class
