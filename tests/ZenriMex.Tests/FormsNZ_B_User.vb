Imports Xunit

' frmUser from the main window's My Profile: the user's own full name and e-mail saved (UPDATEUSER);
' an e-mail address that isn't one is refused.
Public Class FormsNZ_B_User
    <Fact>
    Public Sub OwnNameAndEmailAreSaved()
        StartClient()
        Dim strName As String = Scalar("SELECT FULLNAME FROM USERMASTER WHERE USERID = 'UR0001'")
        Dim strMail As String = Scalar("SELECT EMAIL FROM USERMASTER WHERE USERID = 'UR0001'")
        Try
            OnDialog("frmUser") = Later(Sub(f)
                                      Dim frm = CType(f, ZenriMex.frmUser)
                                      frm.txtFullName.Text = "Ada Admin"
                                      frm.txtEmail.Text = "no-address"
                                      frm.cmdSave.PerformClick()
                                      frm.txtEmail.Text = "ada@example.org"
                                      frm.cmdSave.PerformClick()
                                      If frm.Visible Then frm.Close()
                                  End Sub)
            ZenriMex.MainModule.objMain.mnuMyProfile.PerformClick()
            Assert.Equal({DVCommon.ModMain.Message("A294")}, Messages.ToArray)
            Assert.Equal("Ada Admin", Scalar("SELECT FULLNAME FROM USERMASTER WHERE USERID = 'UR0001'"))
            Assert.Equal("ada@example.org", Scalar("SELECT EMAIL FROM USERMASTER WHERE USERID = 'UR0001'"))
            Assert.Equal("Ada Admin", ZenriMex.MainModule.objMain.BarstaticUser.Caption)
        Finally
            Exec("UPDATE USERMASTER SET FULLNAME = @N, EMAIL = @E WHERE USERID = 'UR0001'", "N", strName, "E", If(strMail = "", CObj(DBNull.Value), strMail))
            ZenriMex.MainModule.strUserFullName = strName
        End Try
    End Sub
End Class
