Imports Xunit

' A sent task edited in the task dialog (as the main window's Edit Task opens it) and marked done:
' the task is done and what the user did is recorded in the task's events (ADDTASKEVENT).
Public Class MainTests_C_Tasks
    <Fact>
    Public Sub MarkingASentTaskDoneRecordsTheEvent()
        StartClient()
        If Scalar("SELECT COUNT(*) FROM USERMASTER WHERE USERID = 'UR0087'") = "0" Then
            Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0087', 'carol87', 'carol87', '1', '1')")
        End If
        Dim strTask As String = "TR" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
        Exec("INSERT INTO TASKROUTING (TASKID, TASKTITLE, DUEDATE, CREATIONDATE, PRIORITY, OWNERID, USERID, STATUS, NEWTASKFLAG) " &
             "VALUES (@T, @N, @D, CURRENT_TIMESTAMP, 'N', 'UR0001', 'UR0087', 'C', 'Y')", "T", strTask, "N", Unique("Renew the lease"), "D", Today.AddDays(3))
        Using frm As New ZenriMex.frmNewTask("Task Out", False, strTask, "carol87", "C"c)
            frm.Show()
            frm.chkMarkDone.Checked = True
            frm.cmdSave.PerformClick()
        End Using
        Assert.Equal("D", Scalar("SELECT STATUS FROM TASKROUTING WHERE TASKID = @T", "T", strTask))
        Assert.Equal("UR0001 2 D", Scalar("SELECT TRIM(USERID) || ' ' || EVENTTYPE || ' ' || EVENTKIND FROM TASKEVENTS WHERE TASKID = @T", "T", strTask))
    End Sub
End Class
