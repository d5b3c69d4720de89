Imports System.Windows.Forms
Imports Xunit

' The main window's report menu: New Files by Cabinet (this month, as the date range it
' asks starts) counts the two documents added to the test's cabinet in the cabinet's row; Files by
' Extension counts them under their extension.
Public Class MainTests_C_Reports
    Private Shared strKeyHeader As String

    ''' <summary>The report window's grid rows (the value of one column keyed by another) as it shows them, and the key column's header.</summary>
    Private Shared Function ReportRows(ByVal strKey As String, ByVal strValue As String, ByVal action As Action) As Dictionary(Of String, String)
        Dim rows As Dictionary(Of String, String) = Nothing
        strKeyHeader = Nothing
        OnDialog("frmReportDisplay") = Sub(f)
                                           Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(f, ZenriMex.frmReportDisplay).gvReport
                                           rows = New Dictionary(Of String, String)
                                           strKeyHeader = view.Columns(strKey).Caption
                                           For i As Integer = 0 To view.RowCount - 1
                                               rows(CStr(view.GetRowCellValue(i, strKey) & "").Trim) = CStr(view.GetRowCellValue(i, strValue) & "")
                                           Next
                                           f.Close()
                                       End Sub
        action()
        Return rows
    End Function

    <Fact>
    Public Sub NewFilesByCabinetCountsTheCabinetsNewDocuments()
        Using w As New MainBWindow("Report cabinet")
            w.AddDocument(Unique("Deed") & ".pdf", IO.File.ReadAllBytes(NewPdf("deed")))
            w.AddDocument(Unique("Plan") & ".pdf", IO.File.ReadAllBytes(NewPdf("plan")))
            Dim strCabinet As String = Scalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID = @F", "F", w.CabinetId).Trim
            ' the date range asked first: this month as it offers it
            OnDialog("XtraForm") = Sub(f) f.DialogResult = DialogResult.OK
            Dim rows = ReportRows("FOLDERNAME", "Column2", Sub() w.Frm.popFilesbycabinetbyDate.PerformClick())
            Assert.NotNull(rows)
            Assert.Equal("2", rows(strCabinet))
        End Using
    End Sub

    <Fact>
    Public Sub FilesByExtensionCountsTheDocumentsOfEachExtension()
        Using w As New MainBWindow("Report extension")
            Dim strExt As String = "x" & Guid.NewGuid.ToString("N").Substring(0, 6)
            w.AddDocument(Unique("Scan") & "." & strExt, IO.File.ReadAllBytes(NewPdf("scan")))
            w.AddDocument(Unique("Copy") & "." & strExt.ToUpperInvariant, IO.File.ReadAllBytes(NewPdf("copy")))
            Dim rows = ReportRows("DOCUMENTEXTENSION", "Column2", Sub() w.Frm.popfilesbyExtension.PerformClick())
            Assert.NotNull(rows)
            Assert.Equal("2", rows(strExt))
            Assert.Equal(ZenriMex.My.Resources.Title_DocumentExtension, strKeyHeader)
        End Using
    End Sub
End Class
