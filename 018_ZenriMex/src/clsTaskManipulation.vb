Imports DevExpress.XtraGrid

''' <summary>
''' What the task commands do to a task: make one (with documents attached), open one, delete it
''' (or only this turn of a recurring one), change its priority or status, and fill the task lists
''' again afterwards. Without a list named, the task list the selected tab shows (its table's
''' name) or else the task tree's focused node says which list the task is in; the task is the
''' main window's strTaskId unless one is given. Personal tasks are rows of TASK, the others of
''' TASKROUTING.
''' </summary>
Public Class clsTaskManipulation

    Private strType As String
    Private ReadOnly strDocumentIds As String

    ''' <summary>strTaskType "Task In", "Task Out", "Personal" or Nothing; strDocIds the comma list of documents a new task gets.</summary>
    Public Sub New(ByVal strTaskType As String, ByVal strDocIds As String)
        strType = strTaskType
        strDocumentIds = strDocIds
        If String.IsNullOrEmpty(strType) Then strType = ShownList()
    End Sub

    ''' <summary>For the calendar: the list a task is in.</summary>
    Public Sub New(ByVal strTaskType As String)
        Me.New(strTaskType, Nothing)
    End Sub

    ''' <summary>The list the selected tab shows, else the task tree's focused node ("Task In" when neither tells).</summary>
    Private Shared Function ShownList() As String
        Dim dt As DataTable = TaskGridTable()
        If dt IsNot Nothing Then Return dt.TableName
        If objMain IsNot Nothing AndAlso objMain.trvTask.FocusedNode IsNot Nothing Then Return CStr(objMain.trvTask.FocusedNode.Tag)
        Return "Task In"
    End Function

    ''' <summary>The table of the task grid (gdTask) the selected tab shows, or Nothing.</summary>
    Private Shared Function TaskGridTable() As DataTable
        If objMain Is Nothing OrElse objMain.tcmain.SelectedTabPage Is Nothing Then Return Nothing
        Dim grid As GridControl = TryCast(objMain.tcmain.SelectedTabPage.Controls("gdTask"), GridControl)
        If grid Is Nothing Then Return Nothing
        Return TryCast(grid.DataSource, DataTable)
    End Function

    ''' <summary>Whether a task is a personal one (TASK) rather than a sent one (TASKROUTING).</summary>
    Private Shared Function IsPersonal(ByVal strTaskId As String) As Boolean
        Return CInt(DbScalar("SELECT COUNT(*) FROM TASK WHERE TASKID=@P0", strTaskId)) > 0
    End Function

    Private Shared Function TaskTableName(ByVal strTaskId As String) As String
        Return If(IsPersonal(strTaskId), "TASK", "TASKROUTING")
    End Function

    ''' <summary>
    ''' Opens the task dialog for a new task: a task to send from the lists of sent and received
    ''' tasks, a personal task from the personal list; the documents given are attached.
    ''' </summary>
    Public Sub AddTask()
        Dim strNewType As String = If(strType = "Personal", "Personal", "Task Out")
        Dim frm As frmNewTask
        If String.IsNullOrEmpty(strDocumentIds) Then
            frm = New frmNewTask(strNewType, True)
        Else
            frm = New frmNewTask(strNewType, strDocumentIds)
        End If
        Using frm
            frm.ShowDialog(objMain)
        End Using
        RefreshDataSource()
        GetTaskIndicators()
    End Sub

    ''' <summary>Opens the main window's current task in the task dialog; status is its status (C, D or F).</summary>
    Public Sub EditTask(ByVal strStatus As String)
        Dim strTaskId As String = objMain.strTaskId
        If String.IsNullOrEmpty(strTaskId) Then Exit Sub
        Dim strListType As String = If(IsPersonal(strTaskId), "Personal", If(strType = "Personal", "Task In", strType))
        Dim strOther As String = ""
        If strListType = "Task In" Then
            strOther = CStr(DbScalar("SELECT U.USERNAME FROM TASKROUTING T JOIN USERMASTER U ON U.USERID=T.OWNERID WHERE T.TASKID=@P0", strTaskId))
        ElseIf strListType = "Task Out" Then
            strOther = CStr(DbScalar("SELECT U.USERNAME FROM TASKROUTING T JOIN USERMASTER U ON U.USERID=T.USERID WHERE T.TASKID=@P0", strTaskId))
        End If
        Dim chStatus As Char = If(String.IsNullOrEmpty(strStatus), "C"c, strStatus.Trim()(0))
        Using frm As New frmNewTask(strListType, False, strTaskId, strOther.Replace("-1", ""), chStatus)
            frm.ShowDialog(objMain)
        End Using
        RefreshDataSource()
    End Sub

    ''' <summary>Fills the task list of the selected tab and the document's task panel again from the database.</summary>
    Public Sub RefreshDataSource()
        Try
            Dim dt As DataTable = TaskGridTable()
            If dt IsNot Nothing Then
                Dim grid As GridControl = CType(objMain.tcmain.SelectedTabPage.Controls("gdTask"), GridControl)
                Dim dtNew As DataTable = clsTask.TaskTable(dt.TableName)
                Dim strKeep As String = objMain.strTaskId
                grid.DataSource = dtNew
                objMain.ActiveTable = dtNew
                ' the refill focuses the first row; the task being worked on, while it is listed, is focused again, as the callers read on
                ' from its row (a task made or deleted leaves the focused row's task the current one)
                objMain.strTaskId = If(dtNew.Select("TASKID='" & (strKeep & "").Replace("'", "''") & "'").Length > 0, strKeep, CStr(objMain.gvActiveView.GetFocusedRowCellValue("TASKID") & ""))
                objMain.setFocus()
            End If
            If objMain.gdTasks.DataSource IsNot Nothing AndAlso TypeOf objMain.gdTasks.DataSource Is DataTable Then
                Dim dtDoc As DataTable = CType(objMain.gdTasks.DataSource, DataTable)
                If dtDoc.ExtendedProperties.ContainsKey("FILEID") Then objMain.gdTasks.DataSource = DocumentTasks(CStr(dtDoc.ExtendedProperties("FILEID")))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The open tasks a document is attached to, of the user (sent, received or personal).</summary>
    Public Shared Function DocumentTasks(ByVal strFileId As String) As DataTable
        Dim dt As DataTable = DbTable("SELECT T.TASKID, T.TASKTITLE, T.DUEDATE, T.PRIORITY, T.STATUS FROM TASKROUTING T JOIN TASKDOCUMENTS D ON D.TASKID=T.TASKID WHERE D.FILEID=@P0 AND (T.USERID=@P1 OR T.OWNERID=@P1) " &
                                      "UNION SELECT P.TASKID, P.TASKTITLE, P.DUEDATE, P.PRIORITY, P.STATUS FROM TASK P JOIN TASKDOCUMENTS D ON D.TASKID=P.TASKID WHERE D.FILEID=@P0 AND P.OWNERID=@P1", strFileId, strUserId)
        dt.ExtendedProperties("FILEID") = strFileId
        Return dt
    End Function

    ''' <summary>
    ''' Deletes the current task with its documents and notes; for a recurring task and
    ''' blnThisOccurrence only this turn goes: the task moves on to its next due date.
    ''' </summary>
    Public Sub DeleteTask(ByVal blnThisOccurrence As Boolean)
        Dim strTaskId As String = objMain.strTaskId
        If String.IsNullOrEmpty(strTaskId) Then Exit Sub
        Dim strTable As String = TaskTableName(strTaskId)
        Dim dt As DataTable = DbTable("SELECT RECURRENCE, DUEDATE, REMINDERDATE FROM " & strTable & " WHERE TASKID=@P0", strTaskId)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim strRecurrence As String = CStr(dt.Rows(0)("RECURRENCE") & "").Trim
        If blnThisOccurrence AndAlso strRecurrence <> "" AndAlso Not IsDBNull(dt.Rows(0)("DUEDATE")) Then
            Dim dtDue As Date = NextOccurrence(CDate(dt.Rows(0)("DUEDATE")), strRecurrence)
            Dim objReminder As Object = If(IsDBNull(dt.Rows(0)("REMINDERDATE")), DBNull.Value, CObj(NextOccurrence(CDate(dt.Rows(0)("REMINDERDATE")), strRecurrence)))
            objDB.cmdExecuteNonQuery("UPDATE " & strTable & " SET DUEDATE=@DUEDATE, REMINDERDATE=@REMINDERDATE, STATUS='C' WHERE TASKID=@TASKID",
                                     New ArrayList From {"DUEDATE", "REMINDERDATE", "TASKID"}, New ArrayList From {dtDue, objReminder, strTaskId})
        Else
            objDB.BeginTran()
            Try
                For Each strSql As String In New String() {"DELETE FROM TASKDOCUMENTS WHERE TASKID=@TASKID", "DELETE FROM TASKNOTES WHERE TASKID=@TASKID", "DELETE FROM " & strTable & " WHERE TASKID=@TASKID"}
                    objDB.cmdExecuteNonQuery(strSql, New ArrayList From {"TASKID"}, New ArrayList From {strTaskId})
                Next
                objDB.CommitTran()
            Catch
                objDB.RollbackTran()
                Throw
            End Try
        End If
        RefreshDataSource()
        GetTaskIndicators()
    End Sub

    ''' <summary>The date a recurring task comes back: a day, week, month or year on (D, W, M, Y).</summary>
    Public Shared Function NextOccurrence(ByVal dtFrom As Date, ByVal strRecurrence As String) As Date
        Select Case strRecurrence.ToUpperInvariant
            Case "D" : Return dtFrom.AddDays(1)
            Case "W" : Return dtFrom.AddDays(7)
            Case "M" : Return dtFrom.AddMonths(1)
            Case "Y" : Return dtFrom.AddYears(1)
        End Select
        Return dtFrom
    End Function

    ''' <summary>Sets the current task's priority: H high, N normal.</summary>
    Public Sub SetPriority(ByVal chPriority As Char)
        Dim strTaskId As String = objMain.strTaskId
        If String.IsNullOrEmpty(strTaskId) Then Exit Sub
        objDB.cmdExecuteNonQuery("UPDATE " & TaskTableName(strTaskId) & " SET PRIORITY=@PRIORITY WHERE TASKID=@TASKID",
                                 New ArrayList From {"PRIORITY", "TASKID"}, New ArrayList From {CStr(chPriority), strTaskId})
        RefreshDataSource()
    End Sub

    ''' <summary>Sets a task's status (C pending, D done, F filed); without an id the main window's current task.</summary>
    Public Sub setstatus(ByVal chStatus As Char, ByVal strTaskId As String)
        If String.IsNullOrEmpty(strTaskId) Then strTaskId = objMain.strTaskId
        If String.IsNullOrEmpty(strTaskId) Then Exit Sub
        objDB.cmdExecuteNonQuery("UPDATE " & TaskTableName(strTaskId) & " SET STATUS=@STATUS WHERE TASKID=@TASKID",
                                 New ArrayList From {"STATUS", "TASKID"}, New ArrayList From {CStr(chStatus), strTaskId})
        RefreshDataSource()
    End Sub

    ''' <summary>Sets a task's status from the calendar and shows the calendar's appointments again.</summary>
    Public Sub SetStatusFromCalendar(ByVal strStatus As String, ByVal strTaskId As String)
        setstatus(strStatus.Trim()(0), strTaskId)
        objMain.FillSchedulerAppointment()
    End Sub

End Class
