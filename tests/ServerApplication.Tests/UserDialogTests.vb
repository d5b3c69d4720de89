Imports Server_Application

' The user pages' dialogs on the test database: a user edited and a new one refused beyond the
' licensed count, a group with its members (GROUPS page), a password change with its alert mail and
' a mail broadcast to the active users (sent to an SMTP listener on the loopback address).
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
    Public Sub UserIsEditedButNoUserIsAddedBeyondTheLicence()
        Using dlg As New frmUser(2, "UR9001")
            Answering(Sub() Invoke(dlg, "frmUser_Load", Nothing, EventArgs.Empty), DialogResult.OK)
            dlg.txtFullName.Text = "Scanner Operator"
            Answering(Sub() Invoke(dlg, "cmdSave_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        End Using
        Assert.Equal("Scanner Operator", Scalar("SELECT FULLNAME FROM USERMASTER WHERE USERID = 'UR9001'"))
        Using dlg As New frmUser(1)
            Answering(Sub() Invoke(dlg, "frmUser_Load", Nothing, EventArgs.Empty), DialogResult.OK)
            dlg.txtUser.Text = "tnew"
            Assert.NotEmpty(Answering(Sub() Invoke(dlg, "cmdSave_Click", Nothing, EventArgs.Empty), DialogResult.OK))
        End Using
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM USERMASTER WHERE USERNAME = 'tnew'"))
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

    <Fact>
    Public Sub BroadcastMailReachesTheActiveUsers()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim names() As String = {"SMTPHOST", "SMTPPORTNO", "SMTPSENDEREMAIL"}
        Dim old() As Object = names.Select(Function(n) key.GetValue(n)).ToArray
        Using smtp As New SmtpListener
            key.SetValue("SMTPHOST", "127.0.0.1")
            key.SetValue("SMTPPORTNO", CStr(smtp.Port))
            key.SetValue("SMTPSENDEREMAIL", "server@example.com")
            Try
                Using dlg As New frmBroadcastEmail
                    dlg.txtSubject.Text = "Maintenance"
                    dlg.txtMsg.Text = "The server restarts at noon."
                    Answering(Sub() Invoke(dlg, "cmdSend_Click", Nothing, EventArgs.Empty), DialogResult.OK)
                End Using
            Finally
                For i As Integer = 0 To names.Length - 1
                    key.SetValue(names(i), If(old(i), ""))
                Next
            End Try
            Dim mail As SmtpListener.Mail = Nothing
            Assert.True(smtp.Mails.TryDequeue(mail))
            Assert.Contains("tscan@example.com", mail.Recipients)
        End Using
    End Sub
    ' The older external user dialog: a user added, then edited, keeps the rights on the folder
    ' shared with him.
    <Fact>
    Public Sub ExternalUserKeepsHisFolderRightsWhenEdited()
        Exec("DELETE FROM EXTUSERFOLDER WHERE FOLDERID = 'FD99000002'")
        Exec("DELETE FROM EXTERNALUSER WHERE USERNAME = 'tguest'")
        Exec("DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID IN ('FD99000001', 'FD99000002')")
        Exec("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, OWNERID, SECURITYID) VALUES ('FD99000001', 'Test Cabinet', 'UR0001', 'SE00000000')")
        Exec("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER) VALUES ('FD99000002', 'Shared', 'FD99000001')")
        Using dlg As New frmExtUser(1)
            Invoke(dlg, "frmExtUser_Load", Nothing, EventArgs.Empty)
            dlg.txtUser.Text = "tguest"
            dlg.txtPwd.Text = "pw"
            dlg.txtConPwd.Text = "pw"
            dlg.txtFullName.Text = "Test Guest"
            dlg.txtEmail.Text = "tguest@example.com"
            dlg.LkpOveruser.EditValue = "UR0001"
            Answering(Sub() Invoke(dlg, "cmdSave_Click", Nothing, EventArgs.Empty), DialogResult.OK)
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        End Using
        Dim strId As String = Scalar("SELECT USERID FROM EXTERNALUSER WHERE USERNAME = 'tguest'")
        Exec("INSERT INTO EXTUSERFOLDER (USERID, FOLDERID, URIGHTS) VALUES ('" & strId & "', 'FD99000002', 'YNY')")
        Using dlg As New frmExtUser(2, strId)
            Invoke(dlg, "frmExtUser_Load", Nothing, EventArgs.Empty)
            Assert.Equal("Test Cabinet\Shared", dlg.gvList.GetRowCellValue(0, "LOCATION"))
            dlg.txtFullName.Text = "Guest Reviewer"
            Answering(Sub() Invoke(dlg, "cmdSave_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        End Using
        Assert.Equal("Guest Reviewer YNY", Scalar("SELECT E.FULLNAME || ' ' || F.URIGHTS FROM EXTERNALUSER E INNER JOIN EXTUSERFOLDER F ON F.USERID = E.USERID WHERE E.USERID = '" & strId & "'"))
    End Sub
End Class
