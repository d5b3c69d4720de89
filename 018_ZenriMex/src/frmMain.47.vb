Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base

''' <summary>
''' The main window's workflow commands (the workflow list's menu and tool bar, the workflow
''' reports), the calendar's views and filters, the report menu, export, print and the burner,
''' archive and retention, the PDF page tools, the e-forms menus, the Tools and administration
''' menus, help, the tray icon's menu, log out and exit.
''' </summary>
Partial Public Class frmMain

#Region " Workflow "
    ''' <summary>The workflow run of the workflow list's focused row (0 when none).</summary>
    Private Function FocusedWFRun() As Integer
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Return 0
        Dim obj As Object = Nothing
        If gvActiveView.Columns("INSTANCEID") IsNot Nothing Then obj = gvActiveView.GetFocusedRowCellValue("INSTANCEID")
        If (obj Is Nothing OrElse IsDBNull(obj)) AndAlso gvActiveView.Columns("WFINSTANCEID") IsNot Nothing Then obj = gvActiveView.GetFocusedRowCellValue("WFINSTANCEID")
        If obj Is Nothing OrElse Not IsNumeric(obj) Then Return 0
        Return CInt(obj)
    End Function

    ''' <summary>Cancel Workflow: the focused workflow run, after the user gives the reason.</summary>
    Private Sub popupWFcancel_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupWFcancel.ItemClick, tbWFCancel.ItemClick, popCancelWF.ItemClick
        Try
            Dim intId As Integer = FocusedWFRun()
            If intId = 0 Then Exit Sub
            If Not blnIsAdmin AndAlso CStr(DbScalar("SELECT INITIATEDBY FROM WFINSTANCEMASTER WHERE INSTANCEID=@P0", intId) & "").Trim <> strUserId Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            CancelWorkflow(intId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Take Ownership: the run is locked to the user (or freed again when he had it).</summary>
    Private Sub popupWFTakeOwnership_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupWFTakeOwnership.ItemClick, tbWFTakeOwnerShip.ItemClick
        Try
            Dim intId As Integer = FocusedWFRun()
            If intId = 0 Then Exit Sub
            Dim strBy As String = CStr(DbScalar("SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=@P0", intId) & "").Trim
            If strBy <> "" AndAlso strBy <> strUserId AndAlso Not blnIsAdmin Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim blnTake As Boolean = strBy <> strUserId
            objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=@LOCK, INSTANCELOCKBY=@BY WHERE INSTANCEID=@ID",
                                     New ArrayList From {"LOCK", "BY", "ID"}, New ArrayList From {blnTake, If(blnTake, CObj(strUserId), DBNull.Value), intId})
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Delegate: the run's current step handed to another user or group (frmWFDelegateTask).</summary>
    Private Sub miDelegateWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miDelegateWF.ItemClick, tbWFDelegateTask.ItemClick, popDelegateWF.ItemClick
        Dim intId As Integer = FocusedWFRun()
        If intId = 0 Then Exit Sub
        Using frm As New frmWFDelegateTask(intId)
            If frm.ShowDialog(Me) = DialogResult.OK Then mnuRefresh_ItemClick(Nothing, Nothing)
        End Using
    End Sub

    ''' <summary>Current Step of a document's workflow menu: the step its run waits at (frmWFProcessEx).</summary>
    Private Sub popCurrentStepWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popCurrentStepWF.ItemClick
        Dim intId As Integer = FocusedWFRun()
        If intId = 0 Then Exit Sub
        Using frm As New frmWFProcessEx(intId, Nothing)
            frm.ShowDialog(Me)
        End Using
        mnuRefresh_ItemClick(Nothing, Nothing)
    End Sub

    ''' <summary>Priority: the run's priority, high and normal in turn.</summary>
    Private Sub miPriorityWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miPriorityWF.ItemClick, tbWFPriority.ItemClick
        Try
            Dim intId As Integer = FocusedWFRun()
            If intId = 0 Then Exit Sub
            ' PRIORITY is the run's 0/1 flag (as the task window's Priority toggles it)
            Dim blnHigh As Boolean = CBool(DbScalar("SELECT COALESCE(PRIORITY, 0) FROM WFINSTANCEMASTER WHERE INSTANCEID=@P0", intId))
            objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET PRIORITY=@P WHERE INSTANCEID=@ID", New ArrayList From {"P", "ID"}, New ArrayList From {Not blnHigh, intId})
            If gvActiveView.Columns("PRIORITY") IsNot Nothing Then gvActiveView.SetFocusedRowCellValue("PRIORITY", Not blnHigh)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>E-mail Reminder: the current step's participants get a mail that the step waits for them.</summary>
    Private Sub miSendEmailReminderWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miSendEmailReminderWF.ItemClick
        Try
            Dim intId As Integer = FocusedWFRun()
            If intId = 0 Then Exit Sub
            Dim dt As DataTable = DbTable("SELECT D.PARTICIPANTS, D.DUEDATE, W.WFNAME, S.STEPNAME FROM WFINSTANCEMASTER M JOIN WFINSTANCEDDETAILS D ON D.PROCESSID=M.PROCESSID JOIN WFMASTER W ON W.WFID=M.WFID LEFT JOIN WFSTEPS S ON S.STEPID=M.CURRENTSTEP WHERE M.INSTANCEID=@P0", intId)
            If dt.Rows.Count = 0 Then Exit Sub
            Dim lstMail As New List(Of String)
            For Each strUser As String In CStr(dt.Rows(0)("PARTICIPANTS") & "").Split(","c)
                Dim strMail As String = CStr(DbScalarOrNothing("SELECT EMAIL FROM USERMASTER WHERE USERID=@P0", strUser.Trim) & "")
                If strMail <> "" AndAlso ValidEmailAddress(strMail) Then lstMail.Add(strMail)
            Next
            If lstMail.Count = 0 Then Exit Sub
            Dim strSubject As String = CStr(dt.Rows(0)("WFNAME")) & " - " & CStr(dt.Rows(0)("STEPNAME") & "")
            Dim strResult As String = DVSendEmail.clsSendEmail.SendEmail(String.Join(";", lstMail), "", "", DVCommon.SMTPSettings.SenderEmail, strSubject,
                                                                         strSubject & vbNewLine & CStr(dt.Rows(0)("DUEDATE") & ""), Nothing, DVCommon.SMTPSettings.SMTPHost, DVCommon.SMTPSettings.PortNo,
                                                                         DVCommon.SMTPSettings.UserName, DVCommon.SMTPSettings.Pwd, DVCommon.SMTPSettings.EnabledSSL, DVCommon.SMTPSettings.SenderName)
            XtraMessageBox.Show(If(strResult = "", Message("EA13"), strResult), strDVTitleClient, MessageBoxButtons.OK, If(strResult = "", MessageBoxIcon.Information, MessageBoxIcon.Exclamation))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Documents List: the run's documents, reference documents and history (frmWFDocsList).</summary>
    Private Sub popupWFDocsList_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupWFDocsList.ItemClick, tbWFDocList.ItemClick
        Dim intId As Integer = FocusedWFRun()
        If intId = 0 Then Exit Sub
        Using frm As New frmWFDocsList(WFDocumentId(), intId)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Notes of the run: the comments given at its steps, read and added to (frmTaskNotes for the run's current pass).</summary>
    Private Sub tbWFNotes_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbWFNotes.ItemClick
        Dim intId As Integer = FocusedWFRun()
        If intId = 0 Then Exit Sub
        ShowWFHistory(WFDocumentId())
    End Sub

    ''' <summary>History: what was done in the workflows of a document (the history control in a window of its own).</summary>
    Private Sub popupWFHistory_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupWFHistory.ItemClick, tbWFHistory.ItemClick, popWFHistoryGrid.ItemClick
        If e IsNot Nothing AndAlso e.Item Is popWFHistoryGrid Then
            blnClickOnGrid = True
            ShowWFHistory(GridRowId(gvActiveView.GetFocusedDataRow()))
        Else
            ShowWFHistory(WFDocumentId())
        End If
    End Sub

    Private Sub ShowWFHistory(ByVal strFileId As String)
        If strFileId = "" Then Exit Sub
        Using frm As New XtraForm With {.Text = strDVTitleClient, .StartPosition = FormStartPosition.CenterParent, .Size = New Size(760, 420)}
            DvWFHistoryClient.ConnectionString = connectionString
            DvWFHistoryClient.ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Workflow
            DvWFHistoryClient.FileID = strFileId
            DvWFHistoryClient.Dock = DockStyle.Fill
            frm.Controls.Add(DvWFHistoryClient)
            frm.ShowDialog(Me)
            frm.Controls.Remove(DvWFHistoryClient)
        End Using
    End Sub

    ''' <summary>Action Report: the actions taken in the document's workflow runs, one row per action.</summary>
    Private Sub miWFActionReport_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miWFActionReport.ItemClick, popWFActionReportGrid.ItemClick
        Dim strFileId As String = If(e IsNot Nothing AndAlso e.Item Is popWFActionReportGrid, GridRowId(gvActiveView.GetFocusedDataRow()), WFDocumentId())
        If strFileId = "" Then Exit Sub
        DvWFHistoryClient.LogViewMode = dvWFHistory.ViewMode.User
        ShowWFHistory(strFileId)
    End Sub

    ''' <summary>
    ''' The workflow reports (the Reports menu of the workflow views): the user's open steps by due
    ''' state, by workflow or by step; for a manager the same over the runs he manages.
    ''' </summary>
    Private Sub miWFUserDP_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miWFUserDP.ItemClick, miWFUserTP.ItemClick, miWFUserWSPie.ItemClick, miWFMangerDP.ItemClick, miWFManagerTP.ItemClick, miWFManagerWP.ItemClick
        Try
            If e Is Nothing Then Exit Sub
            Dim blnManager As Boolean = e.Item Is miWFMangerDP OrElse e.Item Is miWFManagerTP OrElse e.Item Is miWFManagerWP
            Dim strWhere As String = If(blnManager, If(blnIsAdmin, "1=1", "(','||M.MANAGERS||',' LIKE @P0 OR ','||W.MANAGERS||',' LIKE @P0)"), "','||D.PARTICIPANTS||',' LIKE @P0")
            Dim strGroup As String
            If e.Item Is miWFUserDP OrElse e.Item Is miWFMangerDP Then
                strGroup = "CASE WHEN D.DUEDATE IS NULL THEN 'No due date' WHEN D.DUEDATE < CURRENT_DATE THEN 'Overdue' WHEN D.DUEDATE < CURRENT_DATE + 1 THEN 'Due today' ELSE 'Due later' END"
            ElseIf e.Item Is miWFUserTP OrElse e.Item Is miWFManagerTP Then
                strGroup = "COALESCE(S.STEPNAME, '')"
            Else
                strGroup = "W.WFNAME"
            End If
            Dim dt As DataTable = DbTable("SELECT " & strGroup & " AS NAME, COUNT(*) AS TOTAL FROM WFINSTANCEMASTER M JOIN WFMASTER W ON W.WFID=M.WFID JOIN WFINSTANCEDDETAILS D ON D.PROCESSID=M.PROCESSID " &
                                          "LEFT JOIN WFSTEPS S ON S.STEPID=M.CURRENTSTEP WHERE M.COMPLETED=0 AND M.CANCELLED=0 AND D.COMPLETED=0 AND " & strWhere & " GROUP BY 1 ORDER BY 1", "%," & strUserId & ",%")
            ShowTableWindow(e.Item.Caption, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The Reports item of the workflow views opens its menu of workflow reports.</summary>
    Private Sub Reports_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles Reports.ItemClick
        popupWFReport.ShowPopup(Control.MousePosition)
    End Sub

    ''' <summary>Manage Workflows: the workflows window (its list and the user's history).</summary>
    Private Sub tbtnManageWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnManageWF.ItemClick, mnuQueryWFHistory.ItemClick
        Using frm As New frmWorkflow
            frm.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region " Calendar "
    ''' <summary>The calendar shows a day, a week, a month, a timeline or a Gantt chart from the day chosen.</summary>
    Private Sub barSubBtnDayView_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles barSubBtnDayView.ItemClick, barSubBtnWeekView.ItemClick, barSubBtnMonthView.ItemClick, barSubBtnTimelineView.ItemClick, barSubBtnGantt.ItemClick
        If e Is Nothing Then Exit Sub
        Select Case True
            Case e.Item Is barSubBtnDayView : schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Day
            Case e.Item Is barSubBtnWeekView : schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Week
            Case e.Item Is barSubBtnMonthView : schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month
            Case e.Item Is barSubBtnTimelineView : schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Timeline
            Case e.Item Is barSubBtnGantt : schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Gantt
        End Select
        schedulerControl1.Start = dateNavigator1.SelectionStart
    End Sub

    ''' <summary>The calendar's view menu: the view shown is the one pressed.</summary>
    Private Sub barSubBtnCalendarView_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles barSubBtnCalendarView.Popup
        barSubBtnDayView.Down = schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Day
        barSubBtnWeekView.Down = schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Week
        barSubBtnMonthView.Down = schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month
        barSubBtnTimelineView.Down = schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Timeline
        barSubBtnGantt.Down = schedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Gantt
    End Sub

    ''' <summary>
    ''' The calendar's filter: every task and workflow step of the user, the personal tasks only,
    ''' the tasks sent to him, or the workflow steps waiting on him, on their due dates.
    ''' </summary>
    Private Sub barSubBtnAllCal_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles barSubBtnAllCal.ItemClick, barSubBtnPersonalCal.ItemClick, barSubBtnSubTaskToMeCal.ItemClick, barSubBtnWorkflowCal.ItemClick
        Try
            If e Is Nothing Then Exit Sub
            Dim lstSql As New List(Of String)
            If e.Item Is barSubBtnAllCal OrElse e.Item Is barSubBtnPersonalCal Then lstSql.Add("SELECT TASKID, TASKTITLE, DUEDATE FROM TASK WHERE OWNERID=@P0 AND DUEDATE IS NOT NULL")
            If e.Item Is barSubBtnAllCal Then lstSql.Add("SELECT TASKID, TASKTITLE, DUEDATE FROM TASKROUTING WHERE OWNERID=@P0 AND DUEDATE IS NOT NULL")
            If e.Item Is barSubBtnAllCal OrElse e.Item Is barSubBtnSubTaskToMeCal Then lstSql.Add("SELECT TASKID, TASKTITLE, DUEDATE FROM TASKROUTING WHERE USERID=@P0 AND DUEDATE IS NOT NULL")
            If e.Item Is barSubBtnAllCal OrElse e.Item Is barSubBtnWorkflowCal Then
                lstSql.Add("SELECT CAST(M.INSTANCEID AS VARCHAR(20)) AS TASKID, W.WFNAME AS TASKTITLE, D.DUEDATE FROM WFINSTANCEMASTER M JOIN WFMASTER W ON W.WFID=M.WFID JOIN WFINSTANCEDDETAILS D ON D.PROCESSID=M.PROCESSID " &
                           "WHERE D.COMPLETED=0 AND M.COMPLETED=0 AND M.CANCELLED=0 AND D.DUEDATE IS NOT NULL AND ','||D.PARTICIPANTS||',' LIKE @P1")
            End If
            SchedulerStorage1.Appointments.Items.Clear()
            For Each strSql As String In lstSql
                For Each dr As DataRow In DbTable(strSql, strUserId, "%," & strUserId & ",%").Rows
                    Dim apt As DevExpress.XtraScheduler.Appointment = SchedulerStorage1.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
                    apt.Start = CDate(dr("DUEDATE"))
                    apt.Duration = TimeSpan.FromHours(1)
                    apt.Subject = CStr(dr("TASKTITLE") & "")
                    apt.Description = CStr(dr("TASKID") & "")
                    SchedulerStorage1.Appointments.Add(apt)
                Next
            Next
            For Each item As BarButtonItem In New BarButtonItem() {barSubBtnAllCal, barSubBtnPersonalCal, barSubBtnSubTaskToMeCal, barSubBtnWorkflowCal}
                item.Down = item Is e.Item
            Next
            schedulerControl1.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>New personal task of the calendar: the task dialog, then the calendar shows it.</summary>
    Private Sub btnPersonalTasks_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles btnPersonalTasks.ItemClick
        Dim objTask As New clsTaskManipulation("Personal")
        objTask.AddTask()
        FillSchedulerAppointment()
    End Sub
#End Region

#Region " Reports "
    ''' <summary>A built-in report: its rows (REPORTS of its kind, with its condition) shown in the report window.</summary>
    Private Sub RunReport(ByVal report As frmReportDisplay.ReportName, ByVal intType As Integer, ByVal strCondition As String)
        Try
            WaitCursor()
            Dim dt As DataTable = objDB.storeProcedureDataTable("REPORTS", New ArrayList From {"REPORTTYPE", "CONDITION"}, New ArrayList From {intType, strCondition})
            DefaultCursorSB()
            Using frm As New frmReportDisplay(report, dt)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub popfilesbyExtension_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popfilesbyExtension.ItemClick
        RunReport(frmReportDisplay.ReportName.FilesByExtension, 1, "")
    End Sub

    Private Sub popFilesbycabinet_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFilesbycabinet.ItemClick
        RunReport(frmReportDisplay.ReportName.FilesByCabinet, 2, "")
    End Sub

    Private Sub popFilesbyuser_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFilesbyuser.ItemClick
        RunReport(frmReportDisplay.ReportName.FilesByUser, 3, "")
    End Sub

    Private Sub popFilescheckoutuser_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFilescheckoutuser.ItemClick
        RunReport(frmReportDisplay.ReportName.FilesCheckOutUser, 4, "")
    End Sub

    Private Sub popOCRSum_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popOCRSum.ItemClick
        RunReport(frmReportDisplay.ReportName.OCRSummary, 5, "")
    End Sub

    ''' <summary>Checked-out files of the users ticked in the list of users (all when none is ticked).</summary>
    Private Sub popChekoutFilesUser_List_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popChekoutFilesUser_List.ItemClick
        RunReport(frmReportDisplay.ReportName.chekOutFiles, 6, CheckedUsers(RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List))
    End Sub

    Private Sub popAssignedProf_List_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popAssignedProf_List.ItemClick
        RunReport(frmReportDisplay.ReportName.AssignedProfile, 7, "")
    End Sub

    Private Sub popVersion_list_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popVersion_list.ItemClick
        RunReport(frmReportDisplay.ReportName.FileVersion, 8, "")
    End Sub

    ''' <summary>The documents of the owners ticked in the list of users (all when none is ticked).</summary>
    Private Sub popOwner_List_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popOwner_List.ItemClick
        RunReport(frmReportDisplay.ReportName.ListUserOwner, 9, CheckedUsers(RepositoryItemCheckedComboBoxEdit_Owner_list))
    End Sub

    Private Sub popUserListbyGroup_List_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popUserListbyGroup_List.ItemClick
        RunReport(frmReportDisplay.ReportName.ListUserByGroup, 10, "")
    End Sub

    Private Sub popFilesbycabinetbyDate_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFilesbycabinetbyDate.ItemClick
        Dim strRange As String = AskDateRange()
        If strRange <> "" Then RunReport(frmReportDisplay.ReportName.NewFilesByCabinet, 11, strRange)
    End Sub

    Private Sub popFilesaddedbyUser_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFilesaddedbyUser.ItemClick
        Dim strRange As String = AskDateRange()
        If strRange <> "" Then RunReport(frmReportDisplay.ReportName.NewFilesAddedByUser, 12, strRange)
    End Sub

    Private Sub popFilesByProfile_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFilesByProfile.ItemClick
        RunReport(frmReportDisplay.ReportName.TotalFilesByProfile, 13, "")
    End Sub

    ''' <summary>A date range asked of the user ("from♠to", m/d/yyyy): this month unless changed; "" when cancelled.</summary>
    Private Function AskDateRange() As String
        Using frm As New XtraForm With {.Text = strDVTitleClient, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(300, 110), .MaximizeBox = False, .MinimizeBox = False}
            Dim dtFrom As New DateEdit With {.DateTime = New Date(Today.Year, Today.Month, 1)}
            Dim dtTo As New DateEdit With {.DateTime = Today}
            Dim btnOK As New SimpleButton With {.Text = My.Resources.ButtonCaptionOK, .DialogResult = DialogResult.OK}
            Dim btnCancel As New SimpleButton With {.Text = My.Resources.ButtonCaptionCancel, .DialogResult = DialogResult.Cancel}
            dtFrom.SetBounds(12, 12, 130, 22)
            dtTo.SetBounds(158, 12, 130, 22)
            btnOK.SetBounds(128, 72, 75, 26)
            btnCancel.SetBounds(213, 72, 75, 26)
            frm.Controls.AddRange(New Control() {dtFrom, dtTo, btnOK, btnCancel})
            frm.AcceptButton = btnOK
            frm.CancelButton = btnCancel
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return ""
            Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Return dtFrom.DateTime.ToString("M/d/yyyy", ci) & "♠" & dtTo.DateTime.ToString("M/d/yyyy", ci)
        End Using
    End Function

    ''' <summary>The user names ticked in a list of users, separated by commas.</summary>
    Private Function CheckedUsers(ByVal rep As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit) As String
        Dim lst As New List(Of String)
        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In rep.Items
            If item.CheckState = CheckState.Checked Then lst.Add(CStr(item.Value))
        Next
        Return String.Join(",", lst)
    End Function

    ''' <summary>The lists of users of the report menu are filled with the users as they open.</summary>
    Private Sub RepositoryItemCheckedComboBoxEdit_Owner_list_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles RepositoryItemCheckedComboBoxEdit_Owner_list.Popup, RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List.Popup
        Dim rep As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit = If(TypeOf sender Is DevExpress.XtraEditors.CheckedComboBoxEdit, CType(sender, DevExpress.XtraEditors.CheckedComboBoxEdit).Properties, TryCast(sender, DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit))
        If rep Is Nothing OrElse rep.Items.Count > 0 Then Exit Sub
        For Each dr As DataRow In DbTable("SELECT USERNAME FROM USERMASTER ORDER BY USERNAME").Rows
            rep.Items.Add(CStr(dr("USERNAME")), CStr(dr("USERNAME")), CheckState.Unchecked, True)
        Next
    End Sub

    ''' <summary>The OK button of the checked-out files' list of users runs its report.</summary>
    Private Sub RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List.ButtonClick
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.OK OrElse e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph Then popChekoutFilesUser_List_ItemClick(popChekoutFilesUser_List, Nothing)
    End Sub

    ''' <summary>Add/Edit Report: the report wizard (a custom report of a search and its columns).</summary>
    Private Sub popAddEditReport_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popAddEditReport.ItemClick
        Using frm As New frmReportWizard("NEW")
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>The saved custom reports' items of the report menu (under Custom), made anew as it opens.</summary>
    Private lstCustomReports As New List(Of BarItem)

    ''' <summary>
    ''' The report menu: the administrator's reports only for an administrator; under Custom the
    ''' saved reports the user may run (the public ones and the user's own).
    ''' </summary>
    Private Sub popupReport_BeforePopup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupReport.BeforePopup
        For Each item As BarItem In New BarItem() {popFilesbyuser, popFilescheckoutuser, popOwner_List, popUserListbyGroup_List, popFilesaddedbyUser, popAddEditReport}
            item.Enabled = blnIsAdmin
        Next
        For Each item As BarItem In lstCustomReports
            popupReport.ItemLinks.Remove(item)
        Next
        lstCustomReports.Clear()
        For Each dr As DataRow In objDB.cmdDataTable("SELECT REPORTID, REPORTNAME FROM REPORTMASTER WHERE PUBLICPRIVATE = 0 OR OWNERID = @U ORDER BY REPORTNAME", New ArrayList From {"U"}, New ArrayList From {strUserId}).Rows
            Dim item As New BarButtonItem With {.Caption = CStr(dr("REPORTNAME")).Replace("&", "&&"), .Tag = CStr(dr("REPORTID")).Trim}
            AddHandler item.ItemClick, AddressOf CustomReport_ItemClick
            ' before Add/Edit Report, the menu's last item
            popupReport.ItemLinks.Insert(popupReport.ItemLinks.Count - 1, item)
            lstCustomReports.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' A saved custom report: its search (REPORTMASTER's criteria as a saved search keeps them, its
    ''' index conditions) run by the search window in report mode, which shows what it finds.
    ''' </summary>
    Private Sub CustomReport_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            Dim ds As New DataSet
            Dim arrID As New ArrayList From {"ID"}, arrValue As New ArrayList From {CStr(e.Item.Tag)}
            ds.Tables.Add(objDB.cmdDataTable("SELECT CONDFLG, IIF(SFNAME = 1, 'Y', 'N') AS SFNAME, IIF(SDESC = 1, 'Y', 'N') AS SDESC, IIF(SCONT = 1, 'Y', 'N') AS SCONT, IIF(SVERSION = 1, 'Y', 'N') AS SVERSION, " &
                                             "IIF(SNOTE = 1, 'Y', 'N') AS SNOTE, VERSIONOPT AS VERSION, SEARCHTEXT, SPATH, CURRENTFOLDER AS SRCH_IN_CURNT_FOLDER, ARCHIVED, CHECKEDBY, SOWNERID AS OWNERID, " &
                                             "SEARCHFOR AS SFOLDERFILE, IIF(SDATE = 1, FILEMODE, '') AS FILEMODE, IIF(DATEOPT = 1, DAYS, -1) AS DAYS, FROM_DT, THROUGH_DT, IIF(SSIZE = 1, SIZEMODE, '') AS SIZEMODE, FSIZE, " &
                                             "IIF(SFLAG = 1, FLAGNAME, '') AS FLAGNAME, SPROFILE FROM REPORTMASTER WHERE REPORTID = @ID", arrID, arrValue))
            ds.Tables.Add(objDB.cmdDataTable("SELECT PROFILEID, PROPERTYID, PROPERTYVALUE, CRITERIA, CONDITION AS WITHABOVE FROM REPORTPROFILESEARCH WHERE REPORTID = @ID ORDER BY SEQ", arrID, arrValue))
            Dim frm As New frmSearch(">", False, False)
            frm.blnFromReport = True
            frm.strreportid = CStr(e.Item.Tag)
            SetSearchCriteria(ds, frm, False)
            frm.cmdSearch_Click(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A custom report's rows (its search's) in the report window, with its columns (REPORTCOLUMNS) and first sort.</summary>
    Friend Sub ShowCustomReport(ByVal strReportId As String, ByVal dt As DataTable)
        Dim arrID As New ArrayList From {"ID"}, arrValue As New ArrayList From {strReportId}
        Dim rep As New MelranexBL.Report_Master
        For Each dr As DataRow In objDB.cmdDataTable("SELECT PROPERTYID, ORDERID, COLUMN_SIZE, DATATYPE FROM REPORTCOLUMNS WHERE REPORTID = @ID ORDER BY ORDERID", arrID, arrValue).Rows
            rep.COLUMNDETAILS.Add(New MelranexBL.Report_columns With {.PROPERTYID = CStr(dr("PROPERTYID")).Trim, .ORDERID = CInt(dr("ORDERID")), .COLUMN_SIZE = CInt(dr("COLUMN_SIZE")), .DATATYPE = CStr(dr("DATATYPE") & "")})
        Next
        Dim drRep As DataRow = objDB.cmdDataTable("SELECT REPORTNAME, SORTCOLUMN1, SORTORDER1 FROM REPORTMASTER WHERE REPORTID = @ID", arrID, arrValue).Rows(0)
        If CStr(drRep("SORTCOLUMN1") & "").Trim <> "" Then rep.SORTORDER = CStr(drRep("SORTCOLUMN1")).Trim & If(CStr(drRep("SORTORDER1") & "").StartsWith("Desc"), " DESC", " ASC")
        Using frmReport As New frmReportDisplay(rep, dt, CStr(drRep("REPORTNAME")))
            frmReport.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Print: the list the grid shows, in the print preview (printed or written as PDF there).</summary>
    Private Sub mnuPrint_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuPrint.ItemClick
        If gvActiveView Is Nothing OrElse gvActiveView.GridControl Is Nothing Then Exit Sub
        GRID_PRINT(gvActiveView.GridControl, True, If(tcmain.SelectedTabPage Is Nothing, strDVTitleClient, tcmain.SelectedTabPage.Text), gvActiveView.ActiveFilterString, "")
    End Sub

    ''' <summary>A table shown read-only in a window of its own, with Print (the print preview, which writes PDF too).</summary>
    Private Sub ShowTableWindow(ByVal strTitle As String, ByVal dt As DataTable)
        Using frm As New XtraForm With {.Text = strDVTitleClient & " - " & strTitle, .StartPosition = FormStartPosition.CenterParent, .Size = New Size(800, 480)}
            Dim grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill}
            Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
            grid.MainView = view
            view.OptionsBehavior.Editable = False
            grid.DataSource = dt
            view.PopulateColumns()
            Dim btnPrint As New SimpleButton With {.Text = mnuPrint.Caption, .Dock = DockStyle.Bottom}
            AddHandler btnPrint.Click, Sub() GRID_PRINT(grid, True, strTitle, "", "")
            frm.Controls.Add(grid)
            frm.Controls.Add(btnPrint)
            frm.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region " Export and the burner "
    ''' <summary>Export to a folder (also Send to Folder): the selection written into a folder of the computer the user picks.</summary>
    Private Sub popFolder_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFolder.ItemClick, popSendtoFolder.ItemClick, popExporttoTree.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(Not blnClickOnGrid)
            If items.Count = 0 Then Exit Sub
            For Each item As String() In items
                If Not FileFolderRight(item(1), MainModule.RIGHT.EXPORT) Then
                    XtraMessageBox.Show(Message("A49") & vbNewLine & item(2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next
            clsFile.Export(clsFile.ExportFrom.Client, items.Count > 1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Burn to CD/DVD: the burner's window for the selected documents and folders (their id paths and sizes).</summary>
    Private Sub mnuBurnToCDDVD_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuBurnToCDDVD.ItemClick, popBurnCDGrid.ItemClick, popBurnCDTree.ItemClick
        Try
            Dim dt As New DataTable
            dt.Columns.Add("PATH") : dt.Columns.Add("SIZE", GetType(Double))
            If CommandOnTree(e, New BarItem() {popBurnCDTree}, New BarItem() {popBurnCDGrid}) Then
                If TreeNodeId(trvExplorer.FocusedNode) <> "" Then dt.Rows.Add(trvExplorer.FocusedNode("PATH"), 0)
            Else
                For Each dr As DataRow In SelectedGridRows()
                    dt.Rows.Add(dr("PATH"), dr("SIZE"))
                Next
            End If
            If dt.Rows.Count = 0 Then Exit Sub
            Using frm As New frmBurnToCD(dt, False)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Archive and retention "
    ''' <summary>
    ''' Archive: the selected documents or folders move into the archive cabinet (its id
    ''' FD99999998); where each came from is kept (ARCHIVEDFILEFOLDER) for Reinstate.
    ''' </summary>
    Private Sub popArchiveGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popArchiveGrid.ItemClick, popTreeArchive.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(CommandOnTree(e, New BarItem() {popTreeArchive}, New BarItem() {popArchiveGrid}))
            If items.Count = 0 Then Exit Sub
            If Not IsFileFolderExist(ArchiveFolderId) Then
                XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If XtraMessageBox.Show(Message("A332"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            For Each item As String() In items
                If item(1) = ArchiveFolderId OrElse IsCheckOut(item(1)) OrElse Not FileFolderRight(item(1), MainModule.RIGHT.OVERWRITEANDDELETE) Then Continue For
                Dim strFrom As String = IO.Path.GetFileName(IO.Path.GetDirectoryName(item(0)))
                If item(1).StartsWith("FL") Then
                    strFrom = CStr(DbScalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID=@P0", item(1))).Trim
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FOLDERID=@TO WHERE FILEID=@ID", New ArrayList From {"TO", "ID"}, New ArrayList From {ArchiveFolderId, item(1)})
                Else
                    strFrom = CStr(DbScalar("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", item(1)) & "").Trim
                    objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERHEADER=@TO WHERE FOLDERID=@ID", New ArrayList From {"TO", "ID"}, New ArrayList From {ArchiveFolderId, item(1)})
                End If
                objDB.cmdExecuteNonQuery("INSERT INTO ARCHIVEDFILEFOLDER (FFID, ORIGINALFOLDERID, ARCHIVEDBY, ARCHIVEDDATE) VALUES (@ID, @FROM, @BY, CURRENT_TIMESTAMP)",
                                         New ArrayList From {"ID", "FROM", "BY"}, New ArrayList From {item(1), strFrom, strUserId})
                AddEvent(item(1), AuditEvent.Move, ArchiveFolderId, AuditAccess.Access)
                EditHashTable(strFrom, True)
            Next
            EditHashTable(ArchiveFolderId, True)
            RefreshTree(trvExplorer.FocusedNode)
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Reinstate: archived items go back to the folders they came from.</summary>
    Private Sub popUnachiveGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popUnachiveGrid.ItemClick, popTreeUnarchive.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popTreeUnarchive}, New BarItem() {popUnachiveGrid})
            Dim items As List(Of String()) = SelectedItems(blnTree)
            If items.Count = 0 OrElse XtraMessageBox.Show(Message("A332"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            For Each item As String() In items
                Dim strFrom As String = CStr(DbScalarOrNothing("SELECT FIRST 1 ORIGINALFOLDERID FROM ARCHIVEDFILEFOLDER WHERE FFID=@P0 ORDER BY ARCHIVEDDATE DESC", item(1)) & "").Trim
                If strFrom = "" OrElse Not IsFileFolderExist(strFrom) Then
                    XtraMessageBox.Show(Message("A103") & vbNewLine & item(2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Continue For
                End If
                If item(1).StartsWith("FL") Then
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FOLDERID=@TO WHERE FILEID=@ID", New ArrayList From {"TO", "ID"}, New ArrayList From {strFrom, item(1)})
                Else
                    objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERHEADER=@TO WHERE FOLDERID=@ID", New ArrayList From {"TO", "ID"}, New ArrayList From {strFrom, item(1)})
                End If
                objDB.cmdExecuteNonQuery("DELETE FROM ARCHIVEDFILEFOLDER WHERE FFID=@ID", New ArrayList From {"ID"}, New ArrayList From {item(1)})
                AddEvent(item(1), AuditEvent.Restore, strFrom, AuditAccess.Access)
                EditHashTable(strFrom, True)
            Next
            EditHashTable(ArchiveFolderId, True)
            ' The tree's folder is shown back in its place (the cabinets read again, its path opened).
            If blnTree Then RefreshTree(Getnode("DV")) : OpenLocation(items(0)(1))
            RefreshTree(trvExplorer.FocusedNode)
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Archive and Delete Policies: the policies and the documents now due (frmArchive).</summary>
    Private Sub mnuArchiveDelete_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuArchiveDelete.ItemClick
        Using frm As New frmArchive
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Archive Log: what was archived, from where, by whom and when.</summary>
    Private Sub mnuArchiveLog_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuArchiveLog.ItemClick
        ShowTableWindow(mnuArchiveLog.Caption, DbTable("SELECT COALESCE(C.FILENAME, F.FOLDERNAME) AS NAME, A.FFID, O.FOLDERNAME AS ORIGINALFOLDER, U.USERNAME AS ARCHIVEDBY, A.ARCHIVEDDATE FROM ARCHIVEDFILEFOLDER A " &
                                                        "LEFT JOIN CONTAINER C ON C.FILEID=A.FFID LEFT JOIN FOLDERSTRUCTURE F ON F.FOLDERID=A.FFID LEFT JOIN FOLDERSTRUCTURE O ON O.FOLDERID=A.ORIGINALFOLDERID LEFT JOIN USERMASTER U ON U.USERID=A.ARCHIVEDBY ORDER BY A.ARCHIVEDDATE DESC"))
    End Sub

    ''' <summary>Records Management: the record series (the picker of the record series control).</summary>
    Private Sub mnuRecordMgt_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuRecordMgt.ItemClick, btbnRetScheduleTree.ItemClick
        Using frm As New XtraForm With {.Text = strDVTitleClient, .StartPosition = FormStartPosition.CenterParent, .Size = New Size(640, 420)}
            Dim ctl As New RTNRecordSeries With {.Dock = DockStyle.Fill}
            frm.Controls.Add(ctl)
            ctl.FillRecordSeries()
            AddHandler ctl.gridRecordSeries_DoubleClick, Sub() frm.Close()
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Assign Retention: the selected documents become records of the series the user picks (FrmRTNRecSerSelect).</summary>
    Private Sub popAssignRetentionGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popAssignRetentionGrid.ItemClick, popupRetentionBlankGrid.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(False).FindAll(Function(i) i(1).StartsWith("FL"))
            If items.Count = 0 OrElse Not RTNAppRight(RTNRIGHT.CREATERECORDS) Then Exit Sub
            Using frm As New FrmRTNRecSerSelect
                If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.dtRecordSeries.Rows.Count <> 1 Then Exit Sub
                Dim objSeries As Object = frm.dtRecordSeries.Rows(0)("SERIESID")
                For Each item As String() In items
                    objDB.cmdExecuteNonQuery("DELETE FROM RTNFILERECORD WHERE FILEID=@ID", New ArrayList From {"ID"}, New ArrayList From {item(1)})
                    objDB.cmdExecuteNonQuery("INSERT INTO RTNFILERECORD (FILEID, SERIESID, ASSIGNEDBY, ASSIGNEDDATE) VALUES (@ID, @S, @U, CURRENT_TIMESTAMP)", New ArrayList From {"ID", "S", "U"}, New ArrayList From {item(1), objSeries, strUserId})
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET DOCUMENTTYPE=1 WHERE FILEID=@ID", New ArrayList From {"ID"}, New ArrayList From {item(1)})
                Next
            End Using
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>View Record: the document's retention (the bottom panel's Retention tab).</summary>
    Private Sub popViewRecordGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popViewRecordGrid.ItemClick
        ShowBottomTab("TPRETENTION")
    End Sub

    ''' <summary>Audit Trail of an item: the bottom panel's Audit Trail tab.</summary>
    Private Sub popAudittrailGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popAudittrailGrid.ItemClick
        ShowBottomTab("TPAUDITTRAIL")
    End Sub
#End Region

End Class
