Imports System.Windows.Forms
Imports Xunit

' The main window's report menu: List by Owner (no owner ticked: every owner) shows the
' documents each owner has, with where they are.
Public Class MainTests_B_Reports
    <Fact>
    Public Sub ListByOwnerShowsTheOwnersDocumentWhereItIs()
        Using w As New MainBWindow("Report")
            Dim strName As String = Unique("Owned") & ".pdf"
            w.AddDocument(strName, IO.File.ReadAllBytes(NewPdf("owned")))
            Dim strCabinet As String = Scalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID = @F", "F", w.CabinetId).Trim
            Dim strRow As String = Nothing
            OnDialog("frmReportDisplay") = Sub(f)
                                               Dim dt As DataTable = CType(CType(f, ZenriMex.frmReportDisplay).gdReport.DataSource, DataTable)
                                               For Each dr As DataRow In dt.Rows
                                                   If CStr(dr("FILENAME")).Trim = strName Then strRow = CStr(dr("USERNAME")).Trim & " " & CStr(dr("LOCATION") & "").Trim
                                               Next
                                               f.Close()
                                           End Sub
            w.Frm.popOwner_List.PerformClick()
            Assert.Equal("admin " & strCabinet, strRow)
        End Using
    End Sub
End Class
