Imports Server_Application

' The user pages' dialogs on the test database: a group with its members (GROUPS page) and a
' password change with its alert mail.
Public Class UserDialogTests
    Public Sub New()
        Connect()
        Exec("DELETE FROM USERGROUP WHERE USERID = 'UR9001' OR GROUPID IN (SELECT GROUPID FROM GROUPMASTER WHERE GROUPNAME = 'Test Scanners')")
        Exec("DELETE FROM GROUPMASTER WHERE GROUPNAME = 'Test Scanners'")
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR9001'")
        Exec("DELETE FROM EMAILALERTQUEUE")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, EMAIL, DELFLAG, ACTIVE, AUTHENTICATION, USERTYPE) VALUES ('UR9001', 'tscan', 'Test Scanner', 'tscan@example.com', '1', 1, 'MELRANEX', 0)")
    End Sub

    <Fact>
    Public Sub NewGroupIsSavedWithItsMember()
        Using dlg As New frmGroup(1)
            Invoke(dlg, "frmGroup_Load", Nothing, EventArgs.Empty)
            dlg.txtName.Text = "Test Scanners"
            dlg.clbxUser.SetItemChecked(dlg.clbxUser.FindString("tscan"), True)
            Invoke(dlg, "cmdSave_Click", Nothing, EventArgs.Empty)
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        End Using
        Assert.Equal("Test Scanners", Scalar("SELECT G.GROUPNAME FROM USERGROUP UG INNER JOIN GROUPMASTER G ON G.GROUPID = UG.GROUPID WHERE UG.USERID = 'UR9001'"))
    End Sub

    <Fact>
    Public Sub ChangedPasswordIsStoredAndMailedToTheUser()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim strAlerts As Object = key.GetValue("ENABLEEMAILALERT")
        key.SetValue("ENABLEEMAILALERT", "TRUE")
        Try
            Using dlg As New frmChangePassword("UR9001")
                Invoke(dlg, "frmChangePassword_Load", Nothing, EventArgs.Empty)
                dlg.txtNew.Text = "S3cret!"
                dlg.txtCon.Text = "S3cret!"
                dlg.chkAlert.Checked = True
                Answering(Sub() Invoke(dlg, "cmdOk_Click", Nothing, EventArgs.Empty), DialogResult.OK)
            End Using
        Finally
            key.SetValue("ENABLEEMAILALERT", If(strAlerts, "FALSE"))
        End Try
        Assert.Equal("S3cret!", DVCommon.DecryptString(Scalar("SELECT PASSWARD FROM USERMASTER WHERE USERID = 'UR9001'")))
        Assert.Equal("tscan@example.com", Scalar("SELECT EMAILTO FROM EMAILALERTQUEUE WHERE EMAILALERTID = 'PWDRESET'"))
    End Sub
End Class
