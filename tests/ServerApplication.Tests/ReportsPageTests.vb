Imports Server_Application

' The REPORTS page: each report fills the report grid from the REPORTS procedure and shows its print
' preview (closed here), through frmServer's handlers.
Public Class ReportsPageTests
    Implements IDisposable

    Private ReadOnly frm As frmServer

    Public Sub New()
        Connect()
        Exec("DELETE FROM CONTAINER WHERE FILEID STARTING WITH 'FLR'")
        Exec("DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID = 'FDR0000001'")
        Exec("DELETE FROM PROFILE WHERE PROFILEID = 'PFR001'")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFR001', 'Test Receipts')")
        Exec("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, OWNERID, SECURITYID) VALUES ('FDR0000001', 'Test Cabinet', 'UR0001', 'SE00000000')")
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, PROFID, FILECREATEDDATE, FILEDELETEFLAG) VALUES ('FLR0000001', 'r1.pdf', 'FDR0000001', 'UR0001', 'PFR001', CURRENT_TIMESTAMP, 'N')")
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, PROFID, FILECREATEDDATE, FILEDELETEFLAG) VALUES ('FLR0000002', 'r2.pdf', 'FDR0000001', 'UR0001', 'PFR001', CURRENT_TIMESTAMP, 'N')")
        frm = New frmServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
    End Sub

    Private Function Row(ByVal strColumn As String, ByVal value As Object) As Integer
        Return frm.gvReport.LocateByValue(strColumn, value)
    End Function

    <Fact>
    Public Sub TotalFilesPerProfile()
        Answering(Sub() Invoke(frm, "btnTotalFileProfile_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal(2, frm.gvReport.GetRowCellValue(Row("PROFILENAME", "Test Receipts"), "Column2"))
    End Sub

    <Fact>
    Public Sub NewFilesPerUserInTheRange()
        frm.cmbRange1.SelectedIndex = 0
        Answering(Sub() Invoke(frm, "btnNewFilesUser_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal(2, frm.gvReport.GetRowCellValue(Row("PROFILENAME", "Test Receipts"), "Column1"))
    End Sub

    ' Running the report again rebuilds the grid; each user's group footer still shows one subtotal.
    <Fact>
    Public Sub NewFilesPerUserRunTwiceHasOneSubtotal()
        frm.cmbRange1.SelectedIndex = 0
        Answering(Sub() Invoke(frm, "btnNewFilesUser_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Answering(Sub() Invoke(frm, "btnNewFilesUser_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal(1, frm.gvReport.GroupSummary.Count)
    End Sub

    ' No range chosen: both dates are empty, which the report reads as T-SQL converts '', 1900-01-01.
    <Fact>
    Public Sub NewFilesPerUserWithNoRangeIsTheFirstDay()
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, PROFID, FILECREATEDDATE, FILEDELETEFLAG) VALUES ('FLR0000003', 'r3.pdf', 'FDR0000001', 'UR0001', 'PFR001', '1900-01-01 10:00', 'N')")
        Answering(Sub() Invoke(frm, "btnNewFilesUser_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal(1, frm.gvReport.GetRowCellValue(Row("PROFILENAME", "Test Receipts"), "Column1"))
    End Sub

    <Fact>
    Public Sub NewFilesPerCabinetInTheRange()
        frm.cmbRange.SelectedIndex = 8
        frm.dtFrom.DateTime = Today.AddDays(-1)
        frm.dtTo.DateTime = Today
        Answering(Sub() Invoke(frm, "btnNewFilesCabinet_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal(2, frm.gvReport.GetRowCellValue(Row("FOLDERNAME", "Test Cabinet"), "Column2"))
    End Sub

    <Fact>
    Public Sub FilesOfTheChosenOwner()
        Invoke(frm, "FillReportUser")
        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In frm.chkFileListOwner.Properties.Items
            item.CheckState = If(item.Description = "admin", CheckState.Checked, CheckState.Unchecked)
        Next
        Answering(Sub() Invoke(frm, "btnOwnerReport_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal("Test Cabinet", frm.gvReport.GetRowCellValue(Row("FILENAME", "r1.pdf"), "LOCATION"))
    End Sub

    <Fact>
    Public Sub UsersOfTheChosenGroup()
        Invoke(frm, "FillGroupListing")
        frm.chkUserGroupList.Properties.Items(0).CheckState = CheckState.Checked
        Answering(Sub() Invoke(frm, "btnUserGroupListing_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Equal("Administrators", frm.gvReport.GetRowCellValue(Row("USERNAME", "admin"), "GROUPNAME"))
    End Sub
End Class
