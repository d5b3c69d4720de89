' Saves the task dialog when Save is clicked. For every task type other than "Task In", the
' handler validates the form, collects the attachment IDs and member user IDs, and checks each
' recipient's read rights on the attachments. It then writes the task through the TASKMANIPULATION
' stored procedure as paired column/value lists. For "Task In", it validates any forward, checks
' the one recipient's rights, records the attachments with ADDTASKDOCUMENT and flips the status
' through clsTaskManipulation. Both paths then log system events, create notifications, build one
' change summary for the e-mail alert, apply a forward to TASKROUTING, and close the dialog with
' OK. The handler relies on form state set when the dialog was loaded: strTaskType, strTaskId,
' blnNewTask, chStatus, the "1"-suffixed controls holding the old values, and the added/removed
' document lists.
Imports MelranexBL
Imports DVCommon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports System.Resources
Imports DevExpress.XtraGrid.Views.Base
Imports System.Globalization

Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every validation failure shows a message, focuses the offending control where one applies
    ''' and returns before anything is written, so a failed save leaves the database untouched.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim strTaskTitle As String
            Dim SelectedState As Char = "N"
            Dim strMember As String = ""
            ' Starts as Nothing and stays so when there are no attachments; the FILEID writes
            ' below turn that into DBNull.
            Dim strDocId As String
            ' Set only when the "Task In" branch actually changes the status; it later keeps the
            ' mark-done or mark-pending text out of the e-mail summary.
            Dim blnBandOUTCB As Boolean = False
            If strTaskType <> "Task In" Then
                ' Field validation runs only when the stored status is "C" or Mark Done is
                ' unchecked. An already-done task ("D") that stays checked skips the title, date
                ' and member checks.
                If chStatus = "C" Or chkMarkDone.Checked = False Then
                    If txtTaskTitle.Text.Trim.Length = 0 Then
                        XtraMessageBox.Show(Message("A101"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtTaskTitle.Focus()
                        Exit Sub
                    End If
                    ' Title length is measured after trimming, so surrounding spaces do not count
                    ' toward the 255 limit.
                    If txtTaskTitle.Text.Trim.Length > 255 Then
                        XtraMessageBox.Show(String.Format(Message("A11"), 255), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtTaskTitle.Focus()
                        Exit Sub
                    End If
                    If chkMarkDone.Checked = False Then
                        ' A due date in the past is rejected only for new tasks or when the due
                        ' date was edited, so an existing overdue task can still be saved
                        ' unchanged. An empty due date skips the check.
                        If (blnNewTask = True Or blnDueDateChanged = True) AndAlso dtpDueDate.EditValue < Now And dtpDueDate.EditValue <> Nothing Then
                            XtraMessageBox.Show(Message("A28"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            dtpDueDate.Focus()
                            Exit Sub
                        End If
                        If cbxReminder.Checked = True AndAlso (blnNewTask = True Or blnReminderChanged = True) Then
                            ' The reminder date is compared with Today, so any reminder date from
                            ' today onward passes this first test.
                            If dtpReminderDate.EditValue < Today And dtpReminderDate.EditValue <> Nothing Then
                                XtraMessageBox.Show(Message("A29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                dtpReminderDate.Focus()
                                Exit Sub
                            ElseIf CDate(FormatDateTime(CDate(dtpReminderDate.EditValue), DateFormat.ShortDate)) = Today And Format(dtpReminderTime.EditValue, "HH:mm") < Format(Now, "HH:mm") Then
                                XtraMessageBox.Show(Message("A29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                dtpReminderTime.Focus()
                                Exit Sub
                            End If
                        End If
                    Else
                        ' Reached when Mark Done is checked on a task whose status is "C". The
                        ' dates are then checked against the task's creation time instead of the
                        ' current time.
                        Dim tdate As DateTime
                        If strTaskType = "Personal" Then
                            ' Personal tasks keep their creation date in TASK and routed tasks
                            ' keep it in TASKROUTING. Doubling single quotes keeps the ID inside
                            ' the SQL string literal.
                            tdate = objDB.cmdExecuteScalar("SELECT CREATIONDATE FROM TASK WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
                        Else
                            tdate = objDB.cmdExecuteScalar("SELECT CREATIONDATE FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
                        End If
                        ' Formatting the creation date as dd-MMM-yyyy and parsing it back drops
                        ' the time of day, so a due date on the creation day itself still passes.
                        If dtpDueDate.EditValue < CDate(Format(tdate, "dd-MMM-yyyy")) And dtpDueDate.EditValue <> Nothing Then
                            XtraMessageBox.Show(Message("A145"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' The reminder is compared as a full date-time against the creation
                        ' timestamp, not only by date. Its date and time text are joined with a
                        ' space and parsed back with CDate.
                        If cbxReminder.Checked = True AndAlso CDate(dtpReminderDate.EditValue & " " & dtpReminderTime.EditValue) < tdate Then
                            If dtpReminderDate.EditValue <> Nothing Then
                                XtraMessageBox.Show(Message("A146"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Exit Sub
                            End If
                        End If


                    End If
                    ' The member list must hold at least one entry whenever it is shown; a hidden
                    ' list means the task type has no members to pick.
                    If lbTaskMembers.Visible = True And lbTaskMembers.ItemCount = 0 Then
                        XtraMessageBox.Show(Message("A30"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmdAddMember.Focus()
                        Exit Sub
                    End If
                End If
                ' A forward must name a target user; this check runs whatever the task status is.
                If chkForwardTo.Checked = True AndAlso cmbForwardUser.Text = "" Then
                    XtraMessageBox.Show(Message("A256"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbForwardUser.Focus()
                    Exit Sub
                End If
                ' More than 100 attachment rows are refused before any ID list is built.
                If layoutIcon.RowCount > 100 Then
                    XtraMessageBox.Show(Message("A150"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                strTaskTitle = txtTaskTitle.Text.Trim
                Dim datDueDate As DateTime = dtpDueDate.DateTime
                Dim datReminderDate As DateTime
                Dim strReminderTime As String
                Dim strRecurrence As Char

                ' Priority is "H" only when the selected option's text equals the high-priority
                ' resource string; every other choice keeps the default "N".
                If rbtnPriority.Properties.Items(rbtnPriority.SelectedIndex).Description = My.Resources.clsTask_HighPrority Then
                    SelectedState = "H"
                End If

                ' The reminder date is cut to its date part and the time is kept as a separate
                ' "HH:mm" string, matching the separate REMINDERDATE and REMINDERTIME columns.
                If cbxReminder.Checked = True Then
                    datReminderDate = dtpReminderDate.DateTime
                    datReminderDate = datReminderDate.Date
                    strReminderTime = Format(dtpReminderTime.EditValue, "HH:mm")
                End If

                If cbxRepeatTask.Checked = True Then
                    ' Only the first character of the chosen recurrence option's text is stored.
                    strRecurrence = rbtnTaskRecurrence.Properties.Items(rbtnTaskRecurrence.SelectedIndex).Description.Substring(0, 1)
                End If
                Dim strFilePath As String

                Dim arrColList As System.Collections.ArrayList
                Dim arrValList As System.Collections.ArrayList

                ' A nonzero row count counts as True here. Each row contributes the text after the
                ' last backslash of its FILEPATH, e.g. "a\b\FL12" and "c\F34" give "FL12,F34" once
                ' the trailing comma is removed.
                If layoutIcon.RowCount Then
                    For idx As Int16 = 0 To CShort(layoutIcon.RowCount - 1)
                        strFilePath = layoutIcon.GetRowCellValue(idx, "FILEPATH").ToString()
                        strDocId += strFilePath.Substring(strFilePath.LastIndexOf("\") + 1) + ","
                    Next
                    strDocId = strDocId.Remove(strDocId.Length - 1, 1)
                End If
                ' Each display name is mapped to a user ID by finding its index in username and
                ' taking the same index of userid. A comma is placed after every item except the
                ' one equal to the last entry, e.g. names "A","B" give "u1,u2".
                For Each item As Object In lbTaskMembers.Items
                    If item <> lbTaskMembers.Items(lbTaskMembers.Items.Count - 1) Then
                        strMember &= userid(username.IndexOf(item)) & ","
                    Else
                        strMember &= userid(username.IndexOf(item))
                    End If

                Next

                ' Read rights are checked only for shared tasks that have attachments; a personal
                ' task's attachments go to nobody else.
                If layoutIcon.RowCount > 0 And strTaskType <> "Personal" Then


                    Dim dtUnAccessibleFiles As New DataTable
                    dtUnAccessibleFiles.Columns.Add("UNAME")
                    dtUnAccessibleFiles.Columns.Add("DOCNAME")

                    Dim strMemberID As String
                    ' The recipients to check depend on the case. A new task uses all chosen
                    ' members. A forwarded existing task uses the forward target. Any other
                    ' existing task uses the assignee currently stored in TASKROUTING.
                    If blnNewTask = False Then
                        If chkForwardTo.Checked = True Then
                            strMemberID = DirectCast(cmbForwardUser.SelectedItem, DataItem).GetData()
                        Else
                            strMemberID = CStr(objDB.cmdExecuteScalar("SELECT USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False))
                        End If
                    Else
                        strMemberID = strMember
                    End If


                    Dim blnaccess As Boolean = False
                    Dim arrAccessfiles As New ArrayList
                    ' Checks every recipient against every attachment ID. IDs starting with "FL"
                    ' are named from CONTAINER and all others from FOLDERSTRUCTURE.
                    For Each itm In strMemberID.Split(",").ToList
                        For Each fileid In strDocId.Split(",").ToList
                            If FileFolderRight(fileid, MainModule.RIGHT.READ, itm) = False Then
                                blnaccess = True
                                If fileid.StartsWith("FL") Then
                                    arrAccessfiles.Add(objDB.cmdExecuteScalar("SELECT  FILENAME FROM CONTAINER WHERE FILEID='" & Replace(fileid, "'", "''") & "'", False))
                                Else
                                    arrAccessfiles.Add(objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(fileid, "'", "''") & "'", False))
                                End If
                            End If
                        Next
                        ' A recipient lacking read rights gets one row with the user name and the
                        ' missing items joined by "; ", e.g. "Plan; Budget".
                        If blnaccess = True Then
                            Dim drNew As DataRow = dtUnAccessibleFiles.NewRow()
                            drNew("UNAME") = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(itm, "'", "''") & "'", False)
                            Dim strdocname = ""
                            For Each doc As String In arrAccessfiles
                                If strdocname = "" Then
                                    strdocname = doc
                                Else
                                    strdocname = strdocname & "; " & doc
                                End If
                            Next
                            drNew("DOCNAME") = strdocname
                            dtUnAccessibleFiles.Rows.Add(drNew)
                        End If
                        ' The flag and name list are reset per recipient so one user's missing
                        ' items do not carry into the next row.
                        blnaccess = False
                        arrAccessfiles.Clear()
                    Next
                    ' The list of users lacking access is shown in frmTaskMsg. Cancel stops the
                    ' save before anything is written, and any other result goes on with the save.
                    If dtUnAccessibleFiles.Rows.Count > 0 Then
                        Dim objMSg As New frmTaskMsg(dtUnAccessibleFiles)
                        If objMSg.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End If
                End If

                ' Column names and values are kept in two parallel lists. Each value must be added
                ' right after its column so that equal indexes pair up for the stored procedure.
                arrColList = New ArrayList
                arrValList = New ArrayList

                If blnNewTask = True Then
                    arrColList.Add("COMMAND")
                    arrValList.Add("INSERT")
                Else
                    arrColList.Add("COMMAND")
                    arrValList.Add("UPDATE")
                End If

                arrColList.Add("TASKTYPE")
                arrValList.Add(strTaskType.ToUpper(Cl))
                ' A new task is sent with an empty TASKID.
                If blnNewTask = True Then
                    strTaskId = ""
                End If
                arrColList.Add("TASKID")
                arrValList.Add(strTaskId)

                arrColList.Add("TASKTITLE")
                arrValList.Add(strTaskTitle)

                ' #12:00:00 AM# is the default value of a DateTime, so an unset due date is sent
                ' as DBNull.
                If datDueDate = #12:00:00 AM# Then
                    arrColList.Add("DUEDATE")
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrColList.Add("DUEDATE")
                    arrValList.Add(datDueDate)
                End If


                ''Add creation date in Task table from Calendar
                If blnScheduler Then
                    arrColList.Add("CREATIONDATE")
                    If strTaskId <> "" Then
                        startval = objDB.cmdExecuteScalar("SELECT CREATIONDATE FROM TASK WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
                        arrValList.Add(startval)
                    Else
                        If startval = "#12:00:00 AM#" Then
                            arrValList.Add(DBNull.Value)
                        Else
                            arrValList.Add(startval)
                        End If
                    End If

                Else
                    arrColList.Add("CREATIONDATE")
                    arrValList.Add(DBNull.Value)
                End If

                arrColList.Add("PRIORITY")
                arrValList.Add(SelectedState)

                ' datReminderDate is assigned only when a reminder is set; otherwise it keeps the
                ' default value and is sent as DBNull.
                If datReminderDate = #12:00:00 AM# Then
                    arrColList.Add("REMINDERDATE")
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrColList.Add("REMINDERDATE")
                    arrValList.Add(datReminderDate)
                End If

                arrColList.Add("REMINDERTIME")
                ' The reminder time is Nothing when no reminder is set and goes to the database as
                ' DBNull.
                If strReminderTime Is Nothing Or strReminderTime = "" Then
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrValList.Add(strReminderTime)
                End If

                ' strRecurrence keeps its default Char value when Repeat is unchecked, and that
                ' case is stored as DBNull.
                If strRecurrence = Nothing Then
                    arrColList.Add("RECURRENCE")
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrColList.Add("RECURRENCE")
                    arrValList.Add(strRecurrence)
                End If


                arrColList.Add("OWNERID")
                arrValList.Add(strUserId)

                Dim strOldMember As String
                ' Forwarding an existing task replaces the member list with the forward target's
                ' ID. It also remembers the current assignee so that user's notifications can be
                ' deleted after the save.
                If blnNewTask = False And chkForwardTo.Checked = True Then  'updating old task

                    strMember = DirectCast(cmbForwardUser.SelectedItem, DataItem).GetData()
                    strOldMember = objDB.cmdExecuteScalar("SELECT USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
                End If
                If strMember Is Nothing Then
                    arrColList.Add("MEMBERID")
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrColList.Add("MEMBERID")
                    arrValList.Add(strMember.Trim)
                End If

                arrColList.Add("FILEID")
                If strDocId Is Nothing Or strDocId = "" Then
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrValList.Add(strDocId)
                End If

                ' Personal tasks read their own Mark Done checkbox. In both cases a checked box
                ' stores "D" and an unchecked one "C".
                If strTaskType = "Personal" Then
                    If chkMarkDonePersonal.Checked Then
                        arrColList.Add("STATUS")
                        arrValList.Add("D")
                    Else
                        arrColList.Add("STATUS")
                        arrValList.Add("C")
                    End If
                Else
                    If chkMarkDone.Checked = True Then
                        arrColList.Add("STATUS")
                        arrValList.Add("D")
                    Else
                        arrColList.Add("STATUS")
                        arrValList.Add("C")
                    End If
                End If


                ' One stored-procedure call writes the whole task; the COMMAND entry selects
                ' insert or update.
                objDB.storeProcedureNonQuery("TASKMANIPULATION", arrColList, arrValList)

                ' A changed due date on an existing task is logged with the old text from
                ' dtpDueDate1 and the new date. A personal task alerts only its owner. Shared
                ' tasks notify the current assignee and e-mail owner and assignee, which the SQL
                ' joins into one "owner,user" string.
                If blnDueDateChanged = True And blnNewTask = False Then
                    AddSystemTaskEvent(SYSTEMTASKEVENT.DUEDATECHANGED, strTaskId, "", "", "", "", "D", dtpDueDate1.Text, datDueDate.Date, "")
                    If strMember IsNot Nothing Then

                        If strTaskType = "Personal" Then
                            SendTaskEmailAlert(strTaskId, strUserId, strTaskTitle, TaskType.DUEDATECHANGED, "", "")
                        Else
                            CreateNotification(strTaskId, CStr(objDB.cmdExecuteScalar("SELECT USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)), strTaskTitle, String.Format(My.Resources.TaskEvent_DueDtChangedTOBY, dtpDueDate1.Text, datDueDate.Date, strUserName), SYSTEMNOFICATIONTYPE.NEWEVENT)
                            SendTaskEmailAlert(strTaskId, CStr(objDB.cmdExecuteScalar("SELECT OWNERID + ',' + USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)), strTaskTitle, TaskType.DUEDATECHANGED, "", "")
                        End If

                    End If
                End If
                ' After a forward, the event notifications for this task that belonged to the
                ' previous assignee are deleted.
                If strTaskType.ToUpper(Cl_En) <> "PERSONAL" Then
                    If blnNewTask = False And chkForwardTo.Checked = True Then  'updating old task

                        objDB.cmdExecuteNonQuery("DELETE FROM EVENTNOTIFICATION WHERE REFID='" & Replace(strTaskId, "'", "''") & "' AND USERID='" & Replace(strOldMember, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    End If
                End If

                If strTaskType = "Personal" Then
                    refreshPersonalTasks()
                End If
            Else


                ' "Task In" branch: the task already exists and is routed to the current user, so
                ' only forwarding, attachments and status can change here.
                strTaskTitle = txtTaskTitle.Text.Trim
                If blnNewTask = False And chkForwardTo.Checked = True Then  'updating old task
                    If cmbForwardUser.Text = "" Then
                        XtraMessageBox.Show(Message("A256"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbForwardUser.Focus()
                        Exit Sub
                    End If
                    ' The forward note is limited to 255 characters after trimming.
                    If txtForwardedNote.Text.Trim.Length > 255 Then
                        XtraMessageBox.Show(String.Format(Message("A11"), 255), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtForwardedNote.Focus()
                        Exit Sub
                    End If
                End If

                ' With no attachments the rights check is skipped. strDocId stays Nothing, so
                ' FILEID is written as DBNull.
                If layoutIcon.RowCount = 0 Then
                    GoTo SaveData
                End If
                If layoutIcon.RowCount > 100 Then
                    XtraMessageBox.Show(Message("A150"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim strFilePath As String

                ' Builds the comma-separated ID list the same way as the other branch, from the
                ' text after the last backslash of each FILEPATH.
                For idx As Int16 = 0 To CShort(layoutIcon.RowCount - 1)
                    strFilePath = layoutIcon.GetRowCellValue(idx, "FILEPATH").ToString()
                    strDocId += strFilePath.Substring(strFilePath.LastIndexOf("\") + 1) + ","
                Next
                strDocId = strDocId.Remove(strDocId.Length - 1, 1)


                Dim dtUnAccessibleFiles As New DataTable
                dtUnAccessibleFiles.Columns.Add("UNAME")
                dtUnAccessibleFiles.Columns.Add("DOCNAME")


                Dim strMemberID As String
                ' Only one recipient is checked here: the forward target if forwarding, otherwise
                ' the task's owner. At most one row can be produced.
                If chkForwardTo.Checked = True Then
                    strMemberID = DirectCast(cmbForwardUser.SelectedItem, DataItem).GetData()
                Else
                    strMemberID = CStr(objDB.cmdExecuteScalar("SELECT OWNERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False))
                End If
                Dim blnaccess As Boolean = False
                Dim arrAccessfiles As New ArrayList
                For Each itm In strDocId.Split(",").ToList
                    If FileFolderRight(itm, MainModule.RIGHT.READ, strMemberID) = False Then
                        blnaccess = True
                        If itm.StartsWith("FL") Then
                            arrAccessfiles.Add(objDB.cmdExecuteScalar("SELECT  FILENAME FROM CONTAINER WHERE FILEID='" & Replace(itm, "'", "''") & "'", False))
                        Else
                            arrAccessfiles.Add(objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(itm, "'", "''") & "'", False))
                        End If
                    End If
                Next
                ' Names of every item the recipient cannot read are joined by "; " into a single
                ' row for frmTaskMsg.
                If blnaccess = True Then
                    Dim drNew As DataRow = dtUnAccessibleFiles.NewRow()
                    drNew("UNAME") = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(strMemberID, "'", "''") & "'", False)
                    Dim strdocname = ""
                    For Each doc As String In arrAccessfiles
                        If strdocname = "" Then
                            strdocname = doc
                        Else
                            strdocname = strdocname & "; " & doc
                        End If
                    Next
                    drNew("DOCNAME") = strdocname
                    dtUnAccessibleFiles.Rows.Add(drNew)

                End If

                If dtUnAccessibleFiles.Rows.Count > 0 Then
                    Dim objMSg As New frmTaskMsg(dtUnAccessibleFiles)
                    If objMSg.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If

SaveData:
                Dim arrColList As ArrayList = New ArrayList
                Dim arrValList As ArrayList = New ArrayList


                ' The four column names are added first and their values follow in the same order:
                ' TASKID, FILEID, UID, REMARKS.
                arrColList.Add("TASKID")
                arrColList.Add("FILEID")
                arrColList.Add("UID")
                arrColList.Add("REMARKS")
                arrValList.Add(strTaskId)
                If strDocId Is Nothing Then
                    arrValList.Add(System.DBNull.Value)
                Else
                    arrValList.Add(strDocId)
                End If
                arrValList.Add(strUserId)
                arrValList.Add(String.Format(My.Resources.AuditRemarks_Route, txtTaskTitle.Text.Trim, strUserName))
                objDB.storeProcedureNonQuery("ADDTASKDOCUMENT", arrColList, arrValList)
                ' The status changes only when the checkbox differs from the stored status, "C" to
                ' "D" or "D" to "C". Calendar-opened tasks use SetStatusFromCalendar.
                If blnScheduler = True Then
                    Dim objTaskCal As New clsTaskManipulation(strTaskType)
                    If chStatus = "C" And chkMarkDone.Checked = True Then
                        objTaskCal.SetStatusFromCalendar("D", strTaskId)
                        blnBandOUTCB = True
                    ElseIf chStatus = "D" And chkMarkDone.Checked = False Then
                        objTaskCal.SetStatusFromCalendar("C", strTaskId)
                        blnBandOUTCB = True

                    End If

                Else

                    Dim objTask As New clsTaskManipulation(Nothing, Nothing)
                    ' With the task tree visible the stored status comes from chStatus. Otherwise
                    ' it is read from the STATUS cell of the focused row in the main task grid.
                    If objMain.trvTask.Visible = True Then
                        If chStatus = "C" And chkMarkDone.Checked = True Then
                            objTask.setstatus("D", strTaskId)
                            blnBandOUTCB = True
                        ElseIf chStatus = "D" And chkMarkDone.Checked = False Then
                            objTask.setstatus("C", strTaskId)
                            blnBandOUTCB = True
                        End If
                    Else
                        If objMain.gvTasks.GetRowCellValue(objMain.gvTasks.FocusedRowHandle, "STATUS") = "C" And chkMarkDone.Checked = True Then
                            objTask.setstatus("D", strTaskId)
                            blnBandOUTCB = True
                        ElseIf objMain.gvTasks.GetRowCellValue(objMain.gvTasks.FocusedRowHandle, "STATUS") = "D" And chkMarkDone.Checked = False Then
                            objTask.setstatus("C", strTaskId)
                            blnBandOUTCB = True
                        End If
                    End If


                End If

            End If

            ' Event notifications go to the other party. An incoming task notifies its owner, an
            ' outgoing one notifies its assignee, and any other type uses "-1".
            Dim strNotifyMemberID As String
            Dim strForward As String = ""
            If strTaskType = "Task In" Then
                strNotifyMemberID = objDB.cmdExecuteScalar("SELECT OWNERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
            ElseIf strTaskType = "Task Out" Then
                strNotifyMemberID = CStr(objDB.cmdExecuteScalar("SELECT USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False))
            Else
                strNotifyMemberID = "-1"
            End If

            ' Each added or removed document is logged as an event and notified, and is also
            ' appended to strForward. That running summary is e-mailed once after all changes are
            ' collected.
            For i As Int16 = 0 To CShort(EventAddDocList.Count - 1)
                AddSystemTaskEvent(SYSTEMTASKEVENT.DOCUMENTADDED, strTaskId, "", "", "", EventAddDocList(i), "D", "", "", "")
                CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, String.Format(My.Resources.TaskEvent_AttachDoc, EventAddDocList(i), strUserName), SYSTEMNOFICATIONTYPE.NEWEVENT)
                strForward &= My.Resources.TaskEvent_AssDocument & " '" & EventAddDocList(i) & "' " & My.Resources.TaskEvent_attached & ", "
            Next
            For i As Int16 = 0 To CShort(EventRemoveDocList.Count - 1)
                AddSystemTaskEvent(SYSTEMTASKEVENT.DOCUMENTDELETED, strTaskId, "", "", "", EventRemoveDocList(i), "D", "", "", "")


                CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, My.Resources.TaskEvent_AssDocument & " '" & EventRemoveDocList(i) & "' " & My.Resources.TaskEvent_removed & " " & My.Resources.Mod_by & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                strForward &= My.Resources.TaskEvent_AssDocument & " '" & EventRemoveDocList(i) & "' " & My.Resources.TaskEvent_removed & ", "

            Next
            ' A new task sends one alert to the creator and the members, carrying the attachment
            ' IDs; the change summary is not sent for new tasks.
            If blnNewTask = True Then

                SendTaskEmailAlert(Nothing, strUserId & "," & strMember.Trim, strTaskTitle, TaskType.NEWTASK, "", strDocId)

            Else
                ' The title change is detected against the original title kept in txtTaskTitle1,
                ' compared without trimming.
                If txtTaskTitle.Text <> txtTaskTitle1.Text Then
                    AddSystemTaskEvent(SYSTEMTASKEVENT.TITLECHANGED, strTaskId, "", "", "", "", "D", "", "", "")

                    CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, My.Resources.TaskEvent_TitleChangedBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    strForward &= My.Resources.TaskEvent_TitleChanged & ", "
                End If
                ' Mark Done is logged only when the stored status was "C". For shared tasks the
                ' other party is notified. The summary text is left out when this save already
                ' flipped the status in the "Task In" branch.
                If chkMarkDone.Checked = True Or chkMarkDonePersonal.Checked = True Then

                    If chStatus = "C" Then
                        AddSystemTaskEvent(SYSTEMTASKEVENT.MARKDONE, strTaskId, "", "", "", "", "D", "", "", "")
                        If strTaskType = "Personal" Then
                            If chkMarkDonePersonal.Checked = True Then
                                strForward &= My.Resources.TaskEvent_MarkDone & ", "
                            End If
                        Else
                            If chkMarkDone.Checked = True Then
                                CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, My.Resources.TaskEvent_MarkDoneBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                                If blnBandOUTCB = False Then
                                    strForward &= My.Resources.TaskEvent_MarkDone & ", "
                                End If

                            End If
                        End If


                    End If
                Else
                    ' The reverse transition works the same way: moving from "D" back to pending
                    ' is logged, notified for shared tasks, and added to the summary unless this
                    ' save already flipped the status.
                    If chStatus = "D" Then
                        AddSystemTaskEvent(SYSTEMTASKEVENT.MARKUNDONE, strTaskId, "", "", "", "", "D", "", "", "")
                        If strTaskType = "Personal" Then
                            If chkMarkDonePersonal.Checked = False Then
                                strForward &= My.Resources.TaskEvent_MarkPending & ", "
                            End If

                        Else
                            If chkMarkDone.Checked = False Then
                                CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, My.Resources.TaskEvent_MarkPendingBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                                If blnBandOUTCB = False Then
                                    strForward &= My.Resources.TaskEvent_MarkPending & ", "
                                End If

                            End If
                        End If




                    End If
                End If

                ' The new priority is compared with the old one held in rbtnPriority1. Outgoing
                ' tasks log an event, notify and add to the summary. Personal tasks only add to
                ' the summary.
                If strTaskType = "Task Out" Then 'Taskid out
                    If rbtnPriority1.Text = My.Resources.clsTask_HighPrority And SelectedState = "N" Then
                        AddSystemTaskEvent(SYSTEMTASKEVENT.CHANGEPRIORITY, strTaskId, "", "", SelectedState, "", "D", "", "", "")

                        CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, My.Resources.TaskEvent_Priority_High2Normal & " " & My.Resources.Mod_by & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                        strForward &= My.Resources.TaskEvent_Priority_High2Normal & ", "
                    ElseIf rbtnPriority1.Text = My.Resources.clsTask_NormalPrority And SelectedState = "H" Then

                        AddSystemTaskEvent(SYSTEMTASKEVENT.CHANGEPRIORITY, strTaskId, "", "", SelectedState, "", "D", "", "", "")
                        CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, My.Resources.TaskEvent_Priority_Normal2High & " " & My.Resources.Mod_by & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                        strForward &= My.Resources.TaskEvent_Priority_Normal2High & ", "
                    End If
                ElseIf strTaskType = "Personal" Then 'Personal
                    If rbtnPriority1.Text = My.Resources.clsTask_HighPrority And SelectedState = "N" Then
                        strForward &= My.Resources.TaskEvent_Priority_High2Normal & ", "
                    ElseIf rbtnPriority1.Text = My.Resources.clsTask_NormalPrority And SelectedState = "H" Then
                        strForward &= My.Resources.TaskEvent_Priority_Normal2High & ", "
                    End If
                End If

                ' The summary is mailed only if something changed. A personal task with no members
                ' mails just the owner; otherwise owner and assignee come from TASKROUTING. In
                ' this branch blnNewTask is False, so IIf always picks CHANGETASK.
                If strForward <> "" Then
                    If strMember.Trim = "" Then
                        If strTaskType = "Personal" Then
                            SendTaskEmailAlert(strTaskId, strUserId, strTaskTitle, IIf(blnNewTask, TaskType.NEWTASK, TaskType.CHANGETASK), strForward, "")
                        Else
                            SendTaskEmailAlert(strTaskId, CStr(objDB.cmdExecuteScalar("SELECT OWNERID + ',' + USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)), strTaskTitle, IIf(blnNewTask, TaskType.NEWTASK, TaskType.CHANGETASK), strForward, "")
                        End If
                    Else
                        SendTaskEmailAlert(strTaskId, CStr(objDB.cmdExecuteScalar("SELECT OWNERID + ',' + USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)), strTaskTitle, IIf(blnNewTask, TaskType.NEWTASK, TaskType.CHANGETASK), strForward, "")
                    End If

                End If
            End If
            strDocId = ""

            ' A forward of an existing task logs the event with the target's name and note. For an
            ' incoming task it notifies the owner with or without the note, and it gives the new
            ' assignee a new-incoming-task notification.
            If blnNewTask = False And chkForwardTo.Checked = True Then

                AddSystemTaskEvent(SYSTEMTASKEVENT.FORWARD, strTaskId, cmbForwardUser.Text, txtForwardedNote.Text.Trim, "", "", "D", "", "", "")
                If strTaskType = "Task In" Then
                    If txtForwardedNote.Text.Trim = "" Then
                        CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, strUserName & " " & My.Resources.TaskEvent_ForwardedTo & " " & cmbForwardUser.Text & " " & My.Resources.TaskEvent_WithoutNote, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    Else
                        CreateNotification(strTaskId, strNotifyMemberID, strTaskTitle, strUserName & " " & My.Resources.TaskEvent_ForwardedTo & " " & cmbForwardUser.Text & " " & My.Resources.TaskEvent_WithNote & vbCrLf & txtForwardedNote.Text.Trim, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    End If
                End If
                CreateNotification(strTaskId, DirectCast(cmbForwardUser.SelectedItem, DataItem).GetData(), strTaskTitle, "", SYSTEMNOFICATIONTYPE.NEWTASKIN)
                ' These alerts run before the routing update below, so the TASKROUTING lookup here
                ' still reads the USERID stored before this forward.
                SendTaskEmailAlert(strTaskId, CStr(objDB.cmdExecuteScalar("SELECT OWNERID + ',' + USERID FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)), strTaskTitle, TaskType.TASKFORWARDED, "", "")
                SendTaskEmailAlert(strTaskId, DirectCast(cmbForwardUser.SelectedItem, DataItem).GetData(), strTaskTitle, TaskType.NEWFORWARDEDTASK, "", "")
                ' Reassigns the task to the forward target; it runs last so every earlier lookup
                ' used the previous assignee.
                objDB.cmdExecuteNonQuery("UPDATE TASKROUTING SET USERID='" & Replace(DirectCast(cmbForwardUser.SelectedItem, DataItem).GetData(), "'", "''") & "' WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

            End If

            ' For outgoing tasks the user's choice of user list is saved: index 0 stores "ALL" and
            ' any other index stores "FAVORITES".
            If strTaskType = "Task Out" Then

                If rbtnUsers.SelectedIndex = 0 Then
                    objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.TASKSUSERS, "ALL")
                Else
                    objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.TASKSUSERS, "FAVORITES")
                End If


            End If

            ' Reached only when no check returned early. Setting DialogResult on the modal dialog
            ' closes it with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' Any exception is written to the log and shown in a message box only when show_error
            ' is set. Writes already made before the error are not undone here.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub
End Class
