Imports System.Windows.Forms
Imports Xunit

' frmNewTask: a task sent to members (one routed task each); without a member it is refused.
Public Class FormsNZ_NewTaskTests
    Private Shared Function NewTaskWindow(ByVal strTitle As String, ByVal ParamArray members() As String) As ZenriMex.frmNewTask
        For Each t As String() In {New String() {"UR0094", "alice94"}, New String() {"UR0095", "bob95"}}
            Exec("DELETE FROM USERMASTER WHERE USERID = @ID", "ID", t(0))
            Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES (@ID, @N, @N, '1', '1')", "ID", t(0), "N", t(1))
        Next
        Dim frm As New ZenriMex.frmNewTask("Task Out", True)
        frm.Show()
        frm.txtTaskTitle.Text = strTitle
        frm.dtpDueDate.EditValue = Today.AddDays(3)
        For Each strName As String In members
            frm.lbUsers.SelectedIndex = frm.lbUsers.Items.IndexOf(strName)
            frm.cmdAddMember.PerformClick()
        Next
        frm.cmdSave.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub TaskForTwoUsersIsRoutedToEach()
        StartClient()
        Dim strTitle As String = Unique("Review contract")
        NewTaskWindow(strTitle, "alice94", "bob95").Dispose()
        Assert.Equal("UR0094,UR0095", Scalar("SELECT LIST(TRIM(USERID), ',') FROM (SELECT USERID FROM TASKROUTING WHERE TASKTITLE = @T ORDER BY USERID)", "T", strTitle))
    End Sub

    <Fact>
    Public Sub TaskWithoutMemberIsRefused()
        StartClient()
        Dim strTitle As String = Unique("Nobody's task")
        NewTaskWindow(strTitle).Dispose()
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM TASKROUTING WHERE TASKTITLE = @T", "T", strTitle))
        Assert.Contains(DVCommon.ModMain.Message("A30"), Messages)
    End Sub
End Class
