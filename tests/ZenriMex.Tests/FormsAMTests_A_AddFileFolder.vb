Imports System.IO
Imports Xunit

' frmAddFileFolder's Split PDF: a PDF of the import list, focused, is replaced in the list by one
' PDF per page, to be imported as documents of their own.
Public Class FormsAMTests_A_AddFileFolder
    <Fact>
    Public Sub SplitPdfListsOneDocumentPerPage()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Reports"))
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim strPdf As String = Path.Combine(dir, "report.pdf")
        Using doc As New PdfSharp.Pdf.PdfDocument
            doc.AddPage()
            doc.AddPage()
            doc.Save(strPdf)
        End Using
        Using frm As New ZenriMex.frmAddFileFolder(strFolder, False)
            frm.Show()
            frm.AddFileFolder(New ArrayList From {strPdf})
            frm.trvAdd.FocusedNode = frm.trvAdd.Nodes(0)
            frm.btnSplitPDF.PerformClick()
            Assert.Equal({"report_1.pdf", "report_2.pdf"}, frm.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString).OrderBy(Function(s) s).ToArray)
            Assert.Equal(2, frm.trvAdd.Nodes.Count)
            Assert.True(frm.btnApply.Visible)
        End Using
    End Sub
End Class
