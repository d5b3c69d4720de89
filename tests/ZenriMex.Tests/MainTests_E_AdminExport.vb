Imports Xunit

' frmMain's grid list exported as PDF, XLSX and XML into the folder picked (the file
' named after the tab), or shown as a report in the print preview (the window's Export List menu
' hides its XLS item); Print: the grid's list in the print preview, written from there
' as a PDF file. Each export is told done.
Public Class MainTests_E_AdminExport

    Private Shared Function NewDir() As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsE", Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    ''' <summary>A cabinet with two documents shown in the grid; its name (the tab's text) and the documents' names.</summary>
    Private Shared Function ShowList(ByVal frm As ZenriMex.frmMain, ByRef strDocs As String()) As String
        Dim strCab As String = Unique("List")
        Dim strCabId As String = NewCabinet(strCab)
        strDocs = {Unique("first") & ".txt", Unique("second") & ".txt"}
        For Each strDoc As String In strDocs
            NewDocument(strCabId, strDoc, "text")
        Next
        ShowFolder(frm, strCabId)
        Return strCab
    End Function

    ''' <summary>The texts of the first sheet's cells of a workbook file.</summary>
    Private Shared Function SheetTexts(ByVal strFile As String) As List(Of String)
        Dim texts As New List(Of String)
        Using fs As New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read)
            Dim book As NPOI.SS.UserModel.IWorkbook = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
            Dim sheet As NPOI.SS.UserModel.ISheet = book.GetSheetAt(0)
            For r As Integer = sheet.FirstRowNum To sheet.LastRowNum
                Dim row As NPOI.SS.UserModel.IRow = sheet.GetRow(r)
                If row Is Nothing Then Continue For
                For Each cell As NPOI.SS.UserModel.ICell In row.Cells
                    texts.Add(cell.ToString)
                Next
            Next
        End Using
        Return texts
    End Function

    <Fact>
    Public Sub ExportListAsPdfWritesAPdfOfTheList()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strDocs As String() = Nothing
            Dim strCab As String = ShowList(frm, strDocs)
            Dim strDir As String = NewDir()
            PickFolder(strDir)
            frm.btnPDF.PerformClick()
            Dim strFile As String = IO.Path.Combine(strDir, strCab & ".pdf")
            Assert.True(IO.File.Exists(strFile))
            Assert.Equal({"The data has been exported."}, Messages.ToArray)
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.True(doc.PageCount >= 1)
            End Using
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ExportListAsXlsxWritesTheGridsRows()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strDocs As String() = Nothing
            Dim strCab As String = ShowList(frm, strDocs)
            Dim strDir As String = NewDir()
            PickFolder(strDir)
            frm.btnXlsx.PerformClick()
            Dim texts As List(Of String) = SheetTexts(IO.Path.Combine(strDir, strCab & ".xlsx"))
            For Each strDoc As String In strDocs
                Assert.Contains(strDoc, texts)
            Next
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ExportListAsXmlWritesTheGridsRows()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strDocs As String() = Nothing
            Dim strCab As String = ShowList(frm, strDocs)
            Dim strDir As String = NewDir()
            PickFolder(strDir)
            frm.btnXml.PerformClick()
            Dim ds As New DataSet
            ds.ReadXml(IO.Path.Combine(strDir, strCab & ".xml"))
            Dim names As List(Of String) = ds.Tables("Document").AsEnumerable.Select(Function(r) CStr(r("NAME"))).ToList
            For Each strDoc As String In strDocs
                Assert.Contains(strDoc, names)
            Next
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>The texts of a printing system's pages (what the preview shows).</summary>
    Private Shared Function PreviewTexts(ByVal ps As DevExpress.XtraPrinting.PrintingSystem) As List(Of String)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim texts As New List(Of String)
        For Each page As Object In ps.Pages
            For Each item As Object In CType(page.GetType.GetField("Items", flags).GetValue(page), IEnumerable)
                texts.Add(CStr(item.GetType.GetField("Text").GetValue(item)))
            Next
        Next
        Return texts
    End Function

    <Fact>
    Public Sub ShowReportShowsTheListInThePrintPreview()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim preview As DevExpress.XtraPrinting.Preview.PrintPreviewFormEx = Nothing
        Try
            Dim strDocs As String() = Nothing
            ShowList(frm, strDocs)
            Dim before As List(Of DevExpress.XtraPrinting.Preview.PrintPreviewFormEx) = Application.OpenForms.OfType(Of DevExpress.XtraPrinting.Preview.PrintPreviewFormEx).ToList
            frm.btnShowReport.PerformClick()
            preview = Application.OpenForms.OfType(Of DevExpress.XtraPrinting.Preview.PrintPreviewFormEx).Single(Function(p) Not before.Contains(p))
            Dim texts As List(Of String) = PreviewTexts(preview.PrintingSystem)
            For Each strDoc As String In strDocs
                Assert.Contains(strDoc, texts)
            Next
        Finally
            If preview IsNot Nothing Then preview.Dispose()
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PrintShowsTheListInThePreviewWhichWritesItAsPdf()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strDocs As String() = Nothing
            ShowList(frm, strDocs)
            Dim strFile As String = IO.Path.Combine(NewDir(), "printed.pdf")
            Dim texts As List(Of String) = Nothing
            OnDialog("PrintPreviewFormEx") = Sub(f)
                                                 Dim preview As DevExpress.XtraPrinting.Preview.PrintPreviewFormEx = CType(f, DevExpress.XtraPrinting.Preview.PrintPreviewFormEx)
                                                 texts = PreviewTexts(preview.PrintingSystem)
                                                 Dim export As ToolStripDropDownButton = preview.Controls.OfType(Of ToolStrip).Single.Items.OfType(Of ToolStripDropDownButton).Single
                                                 Dim item As ToolStripItem = export.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "PDF File")
                                                 MainTestsA.PickFile(strFile)
                                                 preview.BeginInvoke(New Action(Sub()
                                                                                    item.PerformClick()
                                                                                    preview.Close()
                                                                                End Sub))
                                             End Sub
            frm.mnuPrint.PerformClick()
            For Each strDoc As String In strDocs
                Assert.Contains(strDoc, texts)
            Next
            Assert.True(IO.File.Exists(strFile))
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.True(doc.PageCount >= 1)
            End Using
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
