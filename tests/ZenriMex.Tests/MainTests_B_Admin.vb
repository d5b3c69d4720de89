Imports System.Windows.Forms
Imports Xunit

' The main window's administration and session commands: the recycle bin puts a
' deleted document back, Change Password stores the user's new password; Log Out
' ends the session and the login starts it again.
Public Class MainTests_B_Admin
    <Fact>
    Public Sub RecycleBinRestoresTheDeletedDocument()
        Using w As New MainBWindow("Recycle")
            Dim strId As String = w.AddDocument(Unique("Old memo") & ".pdf", IO.File.ReadAllBytes(NewPdf("memo")))
            Exec("UPDATE CONTAINER SET FILEDELETEFLAG = 'Y', SELFDELETEFLAG = 'Y' WHERE FILEID = @F", "F", strId)
            Dim blnListed As Boolean
            OnDialog("XtraForm") = Sub(f)
                                       Dim grid As DevExpress.XtraGrid.GridControl = f.Controls.OfType(Of DevExpress.XtraGrid.GridControl).First
                                       Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                                       For i As Integer = 0 To view.RowCount - 1
                                           If CStr(view.GetRowCellValue(i, "ID")).Trim = strId Then
                                               blnListed = True
                                               view.ClearSelection()
                                               view.FocusedRowHandle = i
                                               view.SelectRow(i)
                                           End If
                                       Next
                                       Dim btn As DevExpress.XtraEditors.SimpleButton = f.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton).First
                                       f.BeginInvoke(New Action(Sub()
                                                                    If blnListed Then btn.PerformClick()
                                                                    f.Close()
                                                                End Sub))
                                   End Sub
            w.Frm.mnuRecyclebin.PerformClick()
            Assert.True(blnListed)
            Assert.Equal("N", Scalar("SELECT FILEDELETEFLAG FROM CONTAINER WHERE FILEID = @F", "F", strId).Trim)
        End Using
    End Sub

    <Fact>
    Public Sub ChangePasswordOfTheFileMenuStoresTheNewPassword()
        Using w As New MainBWindow("Password")
            Exec("UPDATE USERMASTER SET PASSWARD = @P WHERE USERID = 'UR0001'", "P", DVCommon.ModMain.EncryptString("Old#Pass1"))
            OnDialog("frmChangePassword") = Sub(f)
                                                Dim frm As ZenriMex.frmChangePassword = CType(f, ZenriMex.frmChangePassword)
                                                frm.txtPass.Text = "Old#Pass1"
                                                frm.txtNew.Text = "New#Pass2"
                                                frm.txtCon.Text = "New#Pass2"
                                                frm.BeginInvoke(New Action(Sub()
                                                                               frm.cmdOk.PerformClick()
                                                                               If frm.Visible Then frm.Close()
                                                                           End Sub))
                                            End Sub
            w.Frm.mnuChangePassword.PerformClick()
            Assert.Equal("New#Pass2", DVCommon.ModMain.DecryptString(Scalar("SELECT PASSWARD FROM USERMASTER WHERE USERID = 'UR0001'")))
        End Using
    End Sub

    <Fact>
    Public Sub LogOutEndsTheSessionAndTheLoginStartsItAgain()
        Using w As New MainBWindow("Log out")
            ' the administrator's password as the login is to be given it (other tests change it)
            Exec("UPDATE USERMASTER SET PASSWARD = @P WHERE USERID = 'UR0001'", "P", DVCommon.ModMain.EncryptString("Admin@2026"))
            Dim strLoginDuring As String = Nothing
            Dim blnHidden As Boolean
            OnDialog("frmLogin") = Sub(f)
                                       Dim frm As ZenriMex.frmLogin = CType(f, ZenriMex.frmLogin)
                                       strLoginDuring = Scalar("SELECT LOGIN FROM USERMASTER WHERE USERID = 'UR0001'")
                                       blnHidden = Not w.Frm.Visible
                                       frm.txtUserName.Text = "admin"
                                       frm.txtPassword.Text = "Admin@2026"
                                       frm.BeginInvoke(New Action(Sub()
                                                                      frm.cmdOk.PerformClick()
                                                                      If frm.Visible Then frm.Close()
                                                                  End Sub))
                                   End Sub
            ' documents other tests left checked out to the user are asked about first: Yes, log out
            OnDialog("frmNotifyco") = Sub(f) CType(f, ZenriMex.frmNotifyco).btnYes.PerformClick()
            w.Frm.mnuLogOutIn.PerformClick()
            Assert.False(CBool(strLoginDuring))
            Assert.True(blnHidden)
            Assert.True(w.Frm.Visible)
            Assert.Equal("UR0001", ZenriMex.MainModule.strUserId)
            Assert.True(CBool(Scalar("SELECT LOGIN FROM USERMASTER WHERE USERID = 'UR0001'")))
        End Using
    End Sub
End Class
