Imports Xunit

' FrmUsersAndGroups from the main window's Manage Users: a user focused in the list and deleted
' once confirmed; the administrator is kept.
Public Class FormsNZ_B_UsersAndGroups
    <Fact>
    Public Sub ConfirmedDeleteRemovesTheUserButNotTheAdministrator()
        StartClient()
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0098'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE, USERTYPE, AUTHENTICATION) VALUES ('UR0098', 'erin98', 'Erin', '1', 1, 0, 'MELRANEX')")
        Answers.Enqueue(Windows.Forms.DialogResult.OK)
        Answers.Enqueue(Windows.Forms.DialogResult.Yes)
        Dim intListed As Integer = 0
        OnDialog("FrmUsersAndGroups") = Later(Sub(f)
                                                  Dim frm = CType(f, ZenriMex.FrmUsersAndGroups)
                                                  For Each strId As String In {"UR0001", "UR0098"}
                                                      For i As Integer = 0 To frm.gvUsers.RowCount - 1
                                                          If CStr(frm.gvUsers.GetRowCellValue(i, "USERID")).Trim = strId Then frm.gvUsers.FocusedRowHandle = i : intListed += 1
                                                      Next
                                                      frm.cmdDeleteUser.PerformClick()
                                                  Next
                                                  frm.Close()
                                              End Sub)
        ZenriMex.MainModule.objMain.tbtnManageUsers.PerformClick()
        Assert.Equal(2, intListed)
        Assert.Equal(2, Messages.Count)
        Assert.Equal(DVCommon.ModMain.Message("A49"), Messages(0))
        Assert.Equal("1", Scalar("SELECT DELFLAG FROM USERMASTER WHERE USERID = 'UR0001'"))
        Assert.Equal("0", Scalar("SELECT DELFLAG FROM USERMASTER WHERE USERID = 'UR0098'"))
    End Sub
End Class
