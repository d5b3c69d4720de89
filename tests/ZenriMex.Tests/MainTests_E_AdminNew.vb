Imports Xunit

' frmMain's New > Excel Document and New > PDF Document (J-018m-19): an empty workbook or PDF made and
' filed into the chosen cabinet through the import dialog; the grid lists it.
Public Class MainTests_E_AdminNew

    ''' <summary>The content of the cabinet's document of that name, filed by the import dialog after the command.</summary>
    Private Shared Function NewBlank(ByVal frm As ZenriMex.frmMain, ByVal item As DevExpress.XtraBars.BarItem, ByVal strName As String, ByRef strCab As String) As Byte()
        strCab = NewCabinet(Unique("NewBlank"))
        ShowFolder(frm, strCab)
        OnDialog("frmAddFileFolder") = Sub(f) CType(f, ZenriMex.frmAddFileFolder).cmdImport.PerformClick()
        item.PerformClick()
        Dim dt As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", New ArrayList From {"F", "N"}, New ArrayList From {strCab, strName})
        Assert.Equal(1, dt.Rows.Count)
        Return CType(dt.Rows(0)(0), Byte())
    End Function

    <Fact>
    Public Sub NewExcelDocumentIsFiledIntoTheChosenCabinet()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = Nothing
            Dim content() As Byte = NewBlank(frm, frm.popupNewExcel, "New Document.xlsx", strCab)
            Using ms As New IO.MemoryStream(content)
                Dim book As NPOI.SS.UserModel.IWorkbook = NPOI.SS.UserModel.WorkbookFactory.Create(ms)
                Assert.True(book.NumberOfSheets >= 1)
            End Using
            Assert.Contains("New Document.xlsx", GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub NewPdfDocumentIsFiledIntoTheChosenCabinet()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = Nothing
            Dim content() As Byte = NewBlank(frm, frm.popNewPDF, "New Document.pdf", strCab)
            Using ms As New IO.MemoryStream(content), doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(ms, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(1, doc.PageCount)
            End Using
            Assert.Contains("New Document.pdf", GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
