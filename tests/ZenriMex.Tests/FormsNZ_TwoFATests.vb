Imports System.Windows.Forms
Imports Xunit

' frmTwoFAAuthApp and frmTwoFAVerify: an authenticator app set up with a code it gives, then a
' later code of the app lets the user in.
Public Class FormsNZ_TwoFATests
    <Fact>
    Public Sub AppIsSetUpAndItsNextCodeIsAccepted()
        Start()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\MELRANEX\DVSB").Dispose()
        Dim app As New TwoFactorAuthNet.TwoFactorAuth("Melranex")
        Dim strSecret As String
        Try
            Using frm As New ZenriMex.frmTwoFAAuthApp("UR0001")
                frm.Show()
                strSecret = frm.lblQRCODE.Text.Replace("-", "")
                frm.txtCode.Text = app.GetCode(strSecret)
                frm.btnverify.PerformClick()
                frm.btnSave.PerformClick()
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using
            Assert.NotEqual("", Scalar("SELECT TWOFACODE FROM USERMASTER WHERE USERID = 'UR0001'"))
            Using frm As New ZenriMex.frmTwoFAVerify("UR0001")
                frm.Show()
                frm.txtCode.Text = "000000"
                frm.btnVerify.PerformClick()
                Assert.NotEqual(DialogResult.OK, frm.DialogResult)
                frm.txtCode.Text = app.GetCode(strSecret)
                frm.btnVerify.PerformClick()
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using
        Finally
            Exec("UPDATE USERMASTER SET TWOFACODE = NULL WHERE USERID = 'UR0001'")
        End Try
    End Sub

    ' A registry slot that cannot be read (binary) after the save: the dialog still closes with OK.
    <Fact>
    Public Sub AppSavedClosesWithOKThoughASlotCannotBeRead()
        Start()
        Dim app As New TwoFactorAuthNet.TwoFactorAuth("Melranex")
        Dim strSlot As String = Nothing
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\MELRANEX\DVSB")
            strSlot = Enumerable.Range(0, 10).Select(Function(i) "_rdev" & i).First(Function(n) key.GetValue(n) Is Nothing)
            key.SetValue(strSlot, New Byte() {1, 2, 3}, Microsoft.Win32.RegistryValueKind.Binary)
        End Using
        Try
            Using frm As New ZenriMex.frmTwoFAAuthApp("UR0001")
                frm.Show()
                frm.txtCode.Text = app.GetCode(frm.lblQRCODE.Text.Replace("-", ""))
                frm.btnverify.PerformClick()
                frm.btnSave.PerformClick()
                Assert.NotEqual("", Scalar("SELECT TWOFACODE FROM USERMASTER WHERE USERID = 'UR0001'"))
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using
        Finally
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\MELRANEX\DVSB")
                key.DeleteValue(strSlot, False)
            End Using
            Exec("UPDATE USERMASTER SET TWOFACODE = NULL WHERE USERID = 'UR0001'")
        End Try
    End Sub
End Class
