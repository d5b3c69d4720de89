Imports Server_Application

' The server pages: login, the services grid, the page switch with its loader, other settings and
' the licence page, through frmServer's handlers.
Public Class ServerPagesTests
    Implements IDisposable

    Private ReadOnly frm As frmServer

    Public Sub New()
        Connect()
        Exec("DELETE FROM USERGROUP WHERE USERID = 'UR9002'")
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR9002'")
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

    <Fact>
    Public Sub UnlicensedServerOffersNoDeactivation()
        Invoke(frm, "tcServer_SelectedPageChanged", frm.tcServer, New DevExpress.XtraTab.TabPageChangedEventArgs(Nothing, frm.tpLicence))
        Assert.True(DVCommon.blnTrail)
        Assert.False(frm.cmdDeactlivateKey.Enabled)
    End Sub
End Class
