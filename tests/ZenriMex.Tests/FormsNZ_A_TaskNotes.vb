Imports System.Windows.Forms
Imports Xunit

' frmTaskNotes (Notes of a task, from the task dialog): the sender's note is kept with the task,
' listed, and the receiver is notified.
Public Class FormsNZ_A_TaskNotes
    <Fact>
    Public Sub OwnersNoteIsKeptAndTheReceiverNotified()
        StartClient()
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0099'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0099', 'clerk99', 'Clerk', '1', '1')")
        Dim strTask As String = "TK" & New Random().Next(90000000, 99999999).ToString
        Exec("INSERT INTO TASKROUTING (TASKID, TASKTITLE, DUEDATE, CREATIONDATE, PRIORITY, OWNERID, USERID, STATUS) VALUES (@ID, 'File the invoices', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 'N', 'UR0001', 'UR0099', 'C')", "ID", strTask)
        Using frm As New ZenriMex.frmTaskNotes(strTask, "O"c, "clerk99", "C"c, False)
            frm.Show()
            frm.txtNote.Text = "The March ones first"
            frm.cmdSend.PerformClick()
            Assert.Equal(1, frm.gvNotes.RowCount)
            Assert.Equal("", frm.txtNote.Text)
        End Using
        Assert.Equal("The March ones first|O|UR0001", Scalar("SELECT NOTE || '|' || TRIM(USERTYPE) || '|' || TRIM(USERID) FROM TASKNOTES WHERE TASKID = @ID", "ID", strTask))
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM EVENTNOTIFICATION WHERE REFID = @ID AND USERID = 'UR0099'", "ID", strTask))
    End Sub
End Class
