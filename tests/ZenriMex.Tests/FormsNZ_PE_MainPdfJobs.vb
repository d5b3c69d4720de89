Imports System.Windows.Forms
Imports Xunit

' The main window's PDF jobs on the grid's documents: Merge makes one new document of the
' selected PDFs beside them; Convert to PDF and watermark writes the document as a PDF in the
' user's file folder and lays the watermark over it; Optimize Size checks the PDF out, writes
' it again (the optimiser's output) and checks it in as a new version noted "Size Optimized".
Public Class FormsNZ_PE_MainPdfJobs
    <Fact>
    Public Sub MergeOfTwoPdfsIsANewDocumentOfTheirPages()
        Using w As New MainBWindow("Merge")
            Dim strName As String = Unique("Part").Replace(" ", "_")
            Dim strFirst As String = w.AddDocument(strName & "_a.pdf", IO.File.ReadAllBytes(NewPdf("one", "two")))
            Dim strSecond As String = w.AddDocument(strName & "_b.pdf", IO.File.ReadAllBytes(NewPdf("three")))
            w.ShowCabinet(2)
            w.SelectDocument(strFirst)
            For i As Integer = 0 To w.Frm.gvActiveView.RowCount - 1
                If CStr(w.Frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim = strSecond Then w.Frm.gvActiveView.SelectRow(i)
            Next
            w.Frm.popMergeFile.PerformClick()
            Dim data As Byte() = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", New ArrayList From {"F", "N"}, New ArrayList From {w.CabinetId, strName & "_a_merged.pdf"}, True), Byte())
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(data), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(3, doc.PageCount)
            End Using
            ' the documents merged stay as they were
            Assert.Equal("3", Scalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME STARTING WITH @N", "F", w.CabinetId, "N", strName))
            Assert.Equal("1|1", Scalar("SELECT MAX(VERSIONS) || '|' || MIN(VERSIONS) FROM CONTAINER WHERE FILEID IN (@A, @B)", "A", strFirst, "B", strSecond))
        End Using
    End Sub

    <Fact>
    Public Sub ConvertToPdfAndWatermarkOfATextDocument()
        Using w As New MainBWindow("Convert")
            ' (a new user's file folder: the Documents folder of the user's home; the PDF lies in a folder under it)
            Dim strFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents")
            Dim strName As String = Unique("Memo").Replace(" ", "_")
            Dim strId As String = w.AddDocument(strName & ".txt", Text.Encoding.UTF8.GetBytes("Quarterly figures"))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            OnDialog("frmWatermarkPDF") =
                Sub(f)
                    Dim frm As ZenriMex.frmWatermarkPDF = CType(f, ZenriMex.frmWatermarkPDF)
                    frm.txtWatermark.Text = "DRAFT COPY"
                    OnDialog("DialogForm") = Sub(d) d.DialogResult = DialogResult.Cancel
                    frm.BeginInvoke(New Action(Sub() frm.btnSaveAs.PerformClick()))
                End Sub
            w.Frm.popCnvrtPDFWatermark.PerformClick()
            Dim strPdf As String = IO.Directory.GetFiles(strFolder, strName & ".pdf", IO.SearchOption.AllDirectories).Single()
            Using viewer As New GdPicture.GdViewer
                viewer.DisplayFromFile(strPdf)
                Dim l, t, wd, h As Single
                Assert.True(viewer.PdfSearchText(1, "Quarterly", 1, False, l, t, wd, h))
                Assert.True(viewer.PdfSearchText(1, "DRAFT COPY", 1, False, l, t, wd, h))
            End Using
            IO.File.Delete(strPdf)
        End Using
    End Sub

    <Fact>
    Public Sub OptimizeSizeChecksTheCompressedPdfInAsANewVersion()
        Using w As New MainBWindow("Optimize")
            Dim original() As Byte
            Using doc As New PdfSharp.Pdf.PdfDocument
                ' uncompressed page contents, as a scanner's PDF may have them
                doc.Options.CompressContentStreams = False
                doc.Options.NoCompression = True
                For Each strText As String In {"one", "two"}
                    Using g As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(doc.AddPage())
                        For i As Integer = 0 To 40
                            g.DrawString(strText & " line " & i, New PdfSharp.Drawing.XFont("Arial", 10), PdfSharp.Drawing.XBrushes.Black, 40, 40 + i * 15)
                        Next
                    End Using
                Next
                Using ms As New IO.MemoryStream
                    doc.Save(ms, False)
                    original = ms.ToArray
                End Using
            End Using
            Dim strId As String = w.AddDocument(Unique("Scan").Replace(" ", "_") & ".pdf", original)
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            w.Frm.popmnuOptimizeSize.PerformClick()
            Assert.Equal("0|2|Size Optimized", Scalar("SELECT CHECKOUTFLG || '|' || VERSIONS || '|' || VERSIONNOTE FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Dim stored() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = '" & strId & "'", False), Byte())
            ' the document as the optimiser wrote it again
            Assert.NotEqual(original, stored)
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(stored), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(2, doc.PageCount)
            End Using
            ' the content replaced is kept as version 1
            Assert.Equal(original, CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = '" & strId & "V0001'", False), Byte()))
        End Using
    End Sub

    <Fact>
    Public Sub OptimizeSizeOfAPdfThatWillNotOpenGivesTheCheckoutBack()
        Using w As New MainBWindow("Optimize")
            Dim strId As String = w.AddDocument(Unique("Broken").Replace(" ", "_") & ".pdf", Text.Encoding.UTF8.GetBytes("not a PDF"))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            w.Frm.popmnuOptimizeSize.PerformClick()
            Assert.Equal("0|1", Scalar("SELECT COALESCE(CHECKOUTFLG, 0) || '|' || VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", strId))
        End Using
    End Sub
End Class
