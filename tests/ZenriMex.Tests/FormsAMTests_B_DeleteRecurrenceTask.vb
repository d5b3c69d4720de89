Imports Xunit

' frmDeleteRecurrenceTask: this occurrence of a recurring task (it comes back a week later) or the whole task.
Public Class FormsAMTests_B_DeleteRecurrenceTask
    Private Shared Function NewTask(ByVal dtDue As Date) As String
        Dim strId As String = "TK" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Exec("INSERT INTO TASK (TASKID, TASKTITLE, DUEDATE, CREATIONDATE, RECURRENCE, OWNERID, STATUS) VALUES (@ID, 'Weekly report', @DUE, @DUE, 'W', 'UR0001', 'C')", "ID", strId, "DUE", dtDue)
        Return strId
    End Function

    Private Shared Sub Delete(ByVal strId As String, ByVal intOption As Integer)
        ZenriMex.MainModule.objMain.strTaskId = strId
        Using frm As New ZenriMex.frmDeleteRecurrenceTask
            frm.Show()
            frm.rbtnDeleteOptions.SelectedIndex = intOption
            frm.cmdDelete.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub ThisOccurrenceMovesTheTaskAWeekOnAndTheOtherOptionDeletesIt()
        Start()
        MainWindow()
        Dim dtDue As New Date(2026, 3, 2, 9, 0, 0)
        Dim strId As String = NewTask(dtDue)
        Delete(strId, 0)
        Assert.Equal(dtDue.AddDays(7), CDate(Scalar("SELECT DUEDATE FROM TASK WHERE TASKID = @ID", "ID", strId)))
        Delete(strId, 1)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM TASK WHERE TASKID = @ID", "ID", strId))
    End Sub
End Class
