Imports Server_Application

' The server pages: login, the services grid, the page switch with its loader, other settings and
' the licence page, through frmServer's handlers.
Public Class ServerPagesTests
    Implements IDisposable

    Private ReadOnly frm As frmServer

    Public Sub New()
        Connect()
        Exec("DELETE FROM USERGROUP WHERE USERID IN ('UR9002', 'UR9003')")
        Exec("DELETE FROM USERMASTER WHERE USERID IN ('UR9002', 'UR9003')")
        Exec("DELETE FROM EXTERNALUSER WHERE USERID = 'EU9001'")
        frm = New frmServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub OnlyAnActiveAdministratorWithHisPasswordLogsIn()
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, PASSWARD, DELFLAG, ACTIVE, AUTHENTICATION, USERTYPE) VALUES ('UR9002', 'tadmin', '" & DVCommon.EncryptString("pw") & "', '1', 1, 'MELRANEX', 0)")
        Assert.Equal("", frmServer.CheckLogin("tadmin", "pw"))
        Exec("INSERT INTO USERGROUP (USERID, GROUPID) VALUES ('UR9002', 'GR0001')")
        Assert.Equal("UR9002", frmServer.CheckLogin("tadmin", "pw"))
        Assert.Equal("", frmServer.CheckLogin("tadmin", "wrong"))
    End Sub

    <Fact>
    Public Sub ServicesGridListsTheServerServices()
        DVCommon.blnSQLhandleByUS = False ' a database server the suite did not install (no InstallDBbyUs)
        frm.ServiceControll()
        Assert.Equal({"SERVER", "OCR", "MISC", "ALERT"}, Enumerable.Range(0, frm.gvServices.RowCount).Select(Function(i) CStr(frm.gvServices.GetRowCellValue(i, "Tag"))))
    End Sub

    <Fact>
    Public Sub ExternalUsersPageLoadsItsList()
        Exec("INSERT INTO EXTERNALUSER (USERID, USERNAME, FULLNAME, EMAIL, DELFLAG) VALUES ('EU9001', 'partner', 'Partner Ltd', 'p@example.com', '1')")
        Invoke(frm, "tcServer_SelectedPageChanged", frm.tcServer, New DevExpress.XtraTab.TabPageChangedEventArgs(Nothing, frm.tpExternalUser))
        Assert.True(frm.gvExtUser.LocateByValue("USERNAME", "partner") >= 0)
        Assert.Equal(CStr(frm.gvExtUser.RowCount), frm.lblExtUserCntAns.Text)
    End Sub

    <Fact>
    Public Sub VersionsToKeepAreSaved()
        frm.txtVersion.Text = "7"
        Invoke(frm, "txtVersion_KeyUp", frm.txtVersion, New KeyEventArgs(Keys.D7))
        Assert.Equal("7", Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = 'VERDEL'"))
    End Sub

    ' CONCURRENT page: without a concurrent key (none is ever made) New and Add from AD are refused
    ' before any dialog or directory lookup; Delete removes the focused user from the list and the
    ' database's users.
    <Fact>
    Public Sub NoConcurrentUserIsAddedWithoutAConcurrentKey()
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server").Close()
        Dim strCount As String = Scalar("SELECT COUNT(*) FROM USERMASTER")
        For Each strHandler As String In {"btnConcNew_Click", "btnConcActAdd_Click"}
            Assert.StartsWith("OK " & DVCommon.strDVTitleServer & " ", Assert.Single(Answering(Sub() Invoke(frm, strHandler, Nothing, EventArgs.Empty), DialogResult.OK)))
        Next
        Assert.Equal(strCount, Scalar("SELECT COUNT(*) FROM USERMASTER"))
    End Sub

    <Fact>
    Public Sub ConcurrentUserIsDeleted()
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE, AUTHENTICATION, USERTYPE, LOGIN) VALUES ('UR9003', 'tconc', 'Test Concurrent', '1', 1, 'MELRANEX', 1, 0)")
        Invoke(frm, "tcServer_SelectedPageChanged", frm.tcServer, New DevExpress.XtraTab.TabPageChangedEventArgs(Nothing, frm.tpConcurrent))
        frm.gvConcUser.FocusedRowHandle = frm.gvConcUser.LocateByValue("USERID", "UR9003")
        Answering(Sub() Invoke(frm, "btnConcDelete_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("0", Scalar("SELECT DELFLAG FROM USERMASTER WHERE USERID = 'UR9003'"))
        Assert.True(frm.gvConcUser.LocateByValue("USERID", "UR9003") < 0)
        Assert.Equal(CStr(frm.gvConcUser.RowCount), frm.lblConcUserCntAns.Text)
    End Sub

    <Fact>
    Public Sub UnlicensedServerOffersNoDeactivation()
        Invoke(frm, "tcServer_SelectedPageChanged", frm.tcServer, New DevExpress.XtraTab.TabPageChangedEventArgs(Nothing, frm.tpLicence))
        Assert.True(DVCommon.blnTrail)
        Assert.False(frm.cmdDeactlivateKey.Enabled)
    End Sub
End Class
