Imports Xunit

' The main window's task lists: Tasks of the tool bar lists the tasks sent to the user
' in a tab of its own; Edit, Delete and Priority of the task tool bar (shown in the tasks only) and
' Mark Done of the list's menu work on the list's focused task. The calendar shows the
' tasks on their due dates; a task's reminder shows when the main window opens, and its
' time when the task is opened again.
Public Class MainTests_E_Tasks
    ''' <summary>A pending task from one user to another (TASKROUTING), new to its receiver.</summary>
    Private Shared Function SentTask(ByVal strOwner As String, ByVal strUser As String) As String
        If Scalar("SELECT COUNT(*) FROM USERMASTER WHERE USERID = 'UR0087'") = "0" Then
            Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0087', 'carol87', 'carol87', '1', '1')")
        End If
        Dim strTask As String = "TR" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
        Exec("INSERT INTO TASKROUTING (TASKID, TASKTITLE, DUEDATE, CREATIONDATE, PRIORITY, OWNERID, USERID, STATUS, NEWTASKFLAG) " &
             "VALUES (@T, @N, @D, CURRENT_TIMESTAMP, 'N', @O, @U, 'C', 'Y')", "T", strTask, "N", Unique("Renew the lease"), "D", Today.AddDays(3), "O", strOwner, "U", strUser)
        Return strTask
    End Function

    Private Shared Function ListedTasks(ByVal w As MainBWindow) As List(Of String)
        Dim ids As New List(Of String)
        For i As Integer = 0 To w.Frm.gvActiveView.RowCount - 1
            ids.Add(CStr(w.Frm.gvActiveView.GetRowCellValue(i, "TASKID") & "").Trim)
        Next
        Return ids
    End Function

    ''' <summary>The question Delete Task asks answered Yes.</summary>
    Private Shared Sub AnswerYes()
        OnDialog("frmYesNo") = Later(Sub(f)
                                         CType(f, ZenriMex.frmYesNo).btnYes.PerformClick()
                                         If f.Visible Then f.Close()
                                     End Sub)
    End Sub

    ''' <summary>Tasks of the tool bar, the task tree's list (0 Task In, 1 Task Out) chosen and the task's row focused.</summary>
    Private Shared Sub ShowTask(ByVal w As MainBWindow, ByVal intList As Integer, ByVal strTask As String)
        w.Frm.tbtnTask.PerformClick()
        If intList <> 0 Then w.Frm.trvTask.SetFocusedNode(w.Frm.trvTask.Nodes(intList))
        Dim intRow As Integer = ListedTasks(w).IndexOf(strTask)
        If intRow < 0 Then Throw New InvalidOperationException("task " & strTask & " not listed")
        w.Frm.gvActiveView.FocusedRowHandle = intRow
    End Sub

    <Fact>
    Public Sub TaskSentToTheUserIsListedInTaskIn()
        Using w As New MainBWindow("Tasks E")
            Dim strTask As String = SentTask("UR0087", "UR0001")
            w.Frm.tbtnTask.PerformClick()
            Assert.Equal("<Task In>", CStr(w.Frm.tcmain.SelectedTabPage.Tag))
            Assert.Contains(strTask, ListedTasks(w))
            ' the task items go with the tasks, the preview (hidden by the tasks) is back
            w.ClickBar(w.Frm.tbtnExplorer)
            Assert.False(w.BarEntry(w.Frm.tbtnNewTask).Available)
            Assert.True(w.Frm.pnlDocView.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningANewTaskOfTaskInMarksItRead()
        Using w As New MainBWindow("Tasks E")
            Dim strTask As String = SentTask("UR0087", "UR0001")
            ShowTask(w, 0, strTask)
            OnDialog("frmNewTask") = Later(Sub(f)
                                               CType(f, ZenriMex.frmNewTask).cmdCancel.PerformClick()
                                               If f.Visible Then f.Close()
                                           End Sub)
            w.ClickBar(w.Frm.tbtnEditTask)
            Assert.Equal("N", Scalar("SELECT NEWTASKFLAG FROM TASKROUTING WHERE TASKID = @T", "T", strTask))
        End Using
    End Sub

    <Fact>
    Public Sub EditTaskShowsThePersonalTasksReminderTime()
        Using w As New MainBWindow("Tasks E")
            Dim strTask As String = "TK" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Exec("INSERT INTO TASK (TASKID, TASKTITLE, DUEDATE, CREATIONDATE, PRIORITY, REMINDERDATE, REMINDERTIME, OWNERID, STATUS) " &
                 "VALUES (@T, @N, @D, CURRENT_TIMESTAMP, 'N', @D, '22:45', 'UR0001', 'C')", "T", strTask, "N", Unique("Call the broker"), "D", Today.AddDays(30))
            ShowTask(w, 2, strTask)
            Dim strShown As String = Nothing
            OnDialog("frmNewTask") = Later(Sub(f)
                                               strShown = CType(f, ZenriMex.frmNewTask).dtpReminderTime.Text
                                               CType(f, ZenriMex.frmNewTask).cmdCancel.PerformClick()
                                               If f.Visible Then f.Close()
                                           End Sub)
            w.ClickBar(w.Frm.tbtnEditTask)
            Assert.Equal("22:45", Date.Parse(strShown).ToString("HH:mm"))
        End Using
    End Sub

    <Fact>
    Public Sub DeletedSentTaskLeavesTheDatabaseAndTheList()
        Using w As New MainBWindow("Tasks E")
            Dim strTask As String = SentTask("UR0001", "UR0087")
            ShowTask(w, 1, strTask)
            AnswerYes()
            w.ClickBar(w.Frm.tbtnDeleteTask)
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM TASKROUTING WHERE TASKID = @T", "T", strTask))
            Assert.DoesNotContain(strTask, ListedTasks(w))
        End Using
    End Sub

    <Fact>
    Public Sub AfterANewPersonalTaskDeleteTaskDeletesTheFocusedTask()
        ' the user's first personal task: none listed, none worked on before it
        Exec("DELETE FROM TASK WHERE OWNERID = 'UR0001'")
        Using w As New MainBWindow("Tasks E")
            w.Frm.tbtnTask.PerformClick()
            w.Frm.trvTask.SetFocusedNode(w.Frm.trvTask.Nodes(2))
            Dim strTitle As String = Unique("Check moorings")
            OnDialog("frmNewTask") = Later(Sub(f)
                                               CType(f, ZenriMex.frmNewTask).txtTaskTitle.Text = strTitle
                                               CType(f, ZenriMex.frmNewTask).cmdSave.PerformClick()
                                               If f.Visible Then f.Close()
                                           End Sub)
            w.ClickBar(w.Frm.tbtnNewTask)
            Assert.Contains(Scalar("SELECT TASKID FROM TASK WHERE TASKTITLE = @T", "T", strTitle).Trim, ListedTasks(w))
            ' the task focused in the refilled list deleted as it stands (no row clicked)
            Dim strTask As String = CStr(w.Frm.gvActiveView.GetFocusedRowCellValue("TASKID")).Trim
            AnswerYes()
            w.ClickBar(w.Frm.tbtnDeleteTask)
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM TASK WHERE TASKID = @T", "T", strTask))
        End Using
    End Sub

    <Fact>
    Public Sub PriorityOfASentTaskTurnsHighAndTellsItsReceiver()
        Using w As New MainBWindow("Tasks E")
            ' a task listed above it, which the refilled list must not pick up instead
            Exec("UPDATE TASKROUTING SET DUEDATE = @D WHERE TASKID = @T", "D", Today.AddDays(-400), "T", SentTask("UR0001", "UR0001"))
            Dim strTask As String = SentTask("UR0001", "UR0087")
            ShowTask(w, 1, strTask)
            w.ClickBar(w.Frm.tbtnPriority)
            Assert.Equal("H", Scalar("SELECT PRIORITY FROM TASKROUTING WHERE TASKID = @T", "T", strTask))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM EVENTNOTIFICATION WHERE REFID = @T AND USERID = 'UR0087'", "T", strTask))
        End Using
    End Sub

    <Fact>
    Public Sub TaskInMarkedDoneFromTheListTellsItsSender()
        Using w As New MainBWindow("Tasks E")
            Dim strTask As String = SentTask("UR0087", "UR0001")
            ShowTask(w, 0, strTask)
            ' Mark Done of the list's menu (a right click on the task)
            Dim grid As DevExpress.XtraGrid.GridControl = w.Frm.gvActiveView.GridControl
            Dim r As Drawing.Rectangle = grid.GetCellDisplayRectangle(w.Frm.gvActiveView.Columns("TASKTITLE").Index, ListedTasks(w).IndexOf(strTask), False)
            GetType(DataGridView).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New MouseEventArgs(MouseButtons.Right, 1, r.X + 5, r.Y + 5, 0)})
            Try
                w.Frm.popTask.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = w.Frm.miMarkDone.Caption).PerformClick()
            Finally
                w.Frm.popTask.Close()
            End Try
            Assert.Equal("D", Scalar("SELECT STATUS FROM TASKROUTING WHERE TASKID = @T", "T", strTask))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM EVENTNOTIFICATION WHERE REFID = @T AND USERID = 'UR0087'", "T", strTask))
        End Using
    End Sub

    <Fact>
    Public Sub CalendarOfTheTreeShowsTheUsersTasksOnTheirDueDates()
        Using w As New MainBWindow("Tasks E")
            Dim strTask As String = SentTask("UR0087", "UR0001")
            w.Frm.trvExplorer.SetFocusedNode(w.Frm.trvExplorer.FindNodeByFieldValue("PATH", "Calendar"))
            Dim apt As DevExpress.XtraScheduler.Appointment = w.Frm.SchedulerStorage1.Appointments.Items.FirstOrDefault(Function(a) a.Description = strTask)
            Assert.NotNull(apt)
            Assert.Equal(Today.AddDays(3), apt.Start)
        End Using
    End Sub

    <Fact>
    Public Sub ReminderDueSinceTheLastLookShowsWithTheWindowAndDismissEndsIt()
        Start()
        Dim dtNow As Date = Now
        ' the user last looked five minutes ago; the task's reminder is this minute
        ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DATETIMEONCLIENTPC, dtNow.AddMinutes(-5).ToString("MM/dd/yyyy HH:mm", Globalization.CultureInfo.InvariantCulture))
        Dim strTask As String = SentTask("UR0087", "UR0001")
        Exec("UPDATE TASKROUTING SET REMINDERDATE = @D, REMINDERTIME = @T WHERE TASKID = @ID", "D", dtNow.Date, "T", dtNow.ToString("HH:mm"), "ID", strTask)
        Dim strTitle As String = Scalar("SELECT TASKTITLE FROM TASKROUTING WHERE TASKID = @ID", "ID", strTask)
        Using w As New MainBWindow("Tasks E")
            Dim reminders As List(Of ZenriMex.frmReminder) = Windows.Forms.Application.OpenForms.OfType(Of ZenriMex.frmReminder).ToList
            Try
                Dim frm As ZenriMex.frmReminder = reminders.FirstOrDefault(Function(f) f.lblTitle.Text = strTitle)
                Assert.NotNull(frm)
                frm.cmdDismiss.PerformClick()
                Assert.Equal("", Scalar("SELECT REMINDERDATE FROM TASKROUTING WHERE TASKID = @ID", "ID", strTask))
            Finally
                For Each f As ZenriMex.frmReminder In reminders
                    f.Dispose()
                Next
            End Try
        End Using
    End Sub
End Class
