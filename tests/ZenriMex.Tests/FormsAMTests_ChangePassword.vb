Imports Xunit

' frmChangePassword: the user's own password, checked against the stored one and kept encrypted.
Public Class FormsAMTests_ChangePassword
    Private Shared Function Stored() As String
        Return DVCommon.ModMain.DecryptString(Scalar("SELECT PASSWARD FROM USERMASTER WHERE USERID = 'UR0001'"))
    End Function

    <Fact>
    Public Sub NewPasswordIsStoredEncryptedAfterTheOldOneIsGiven()
        Start()
        Exec("UPDATE USERMASTER SET PASSWARD = @P WHERE USERID = 'UR0001'", "P", DVCommon.ModMain.EncryptString("Old#Pass1"))
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Melranex\DVSB").SetValue("Zval", "TRUE")
        Using frm As New ZenriMex.frmChangePassword("UR0001")
            frm.Show()
            frm.txtPass.Text = "Old#Pass1"
            frm.txtNew.Text = "New#Pass2"
            frm.txtCon.Text = "New#Pass2"
            frm.cmdOk.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal("New#Pass2", Stored())
        Assert.NotEqual("New#Pass2", Scalar("SELECT PASSWARD FROM USERMASTER WHERE USERID = 'UR0001'"))
    End Sub

    <Fact>
    Public Sub WrongOldPasswordChangesNothing()
        Start()
        Exec("UPDATE USERMASTER SET PASSWARD = @P WHERE USERID = 'UR0001'", "P", DVCommon.ModMain.EncryptString("Old#Pass1"))
        Using frm As New ZenriMex.frmChangePassword("UR0001")
            frm.Show()
            frm.txtPass.Text = "wrong"
            frm.txtNew.Text = "New#Pass2"
            frm.txtCon.Text = "New#Pass2"
            frm.cmdOk.PerformClick()
        End Using
        Assert.Equal("Old#Pass1", Stored())
        Assert.Equal({DVCommon.ModMain.Message("A5")}, Messages.ToArray)
    End Sub
End Class
