Imports System.Windows.Forms
Imports Xunit

' frmReportDisplay (Reports > owners' files, as the main window runs a built-in report): the
' documents of the owner asked for, with where they are, in the report's grid.
Public Class FormsNZ_A_ReportDisplay
    <Fact>
    Public Sub OwnersReportListsTheOwnersDocuments()
        StartClient()
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0092'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0092', 'owner92', 'Owner', '1', '1')")
        Exec("DELETE FROM CONTAINER WHERE OWNERID = 'UR0092'")
        Dim strCabinet As String = Unique("Leases")
        Dim strFolder As String = NewCabinet(strCabinet)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG) VALUES (@ID, 'lease 12.pdf', @FD, 'UR0092', 1, 'N')",
             "ID", "FL" & New Random().Next(10000000, 99999999).ToString, "FD", strFolder)
        Dim dt As DataTable = ZenriMex.MainModule.objDB.storeProcedureDataTable("REPORTS", New ArrayList From {"REPORTTYPE", "CONDITION"}, New ArrayList From {9, "owner92"})
        Using frm As New ZenriMex.frmReportDisplay(ZenriMex.frmReportDisplay.ReportName.ListUserOwner, dt)
            frm.Show()
            Assert.Equal(1, frm.gvReport.RowCount)
            Assert.Equal("lease 12.pdf", frm.gvReport.GetRowCellValue(0, "FILENAME").ToString)
            Assert.Contains(strCabinet, frm.gvReport.GetRowCellValue(0, "LOCATION").ToString)
        End Using
    End Sub
End Class
