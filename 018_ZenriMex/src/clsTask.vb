Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' A task list of the main window, in the selected tab: the tasks sent to the user (Task In,
''' TASKROUTING by USERID), the tasks the user sent (Task Out, by OWNERID) or the user's own tasks
''' (Personal, TASK), as the task tree's focused node says. The grid (gdTask) is bound to a table
''' named after the list, which the task handlers read to know which list they act on.
''' </summary>
Public Class clsTask

    Private WithEvents gdTask As GridControl
    Private WithEvents gvTask As GridView
    Private ReadOnly strType As String

    Public Sub New()
        strType = If(objMain.trvTask.FocusedNode Is Nothing, "Task In", CStr(objMain.trvTask.FocusedNode.Tag))
        Dim page As DevExpress.XtraTab.XtraTabPage = objMain.tcmain.SelectedTabPage
        page.Tag = "<" & strType & ">"
        page.Text = TypeCaption(strType)
        gdTask = New GridControl
        gvTask = New GridView(gdTask)
        gdTask.Name = "gdTask"
        gvTask.Name = "gvTask"
        gdTask.MainView = gvTask
        gdTask.Dock = DockStyle.Fill
        gvTask.OptionsBehavior.Editable = False
        gvTask.OptionsSelection.MultiSelect = False
        gvTask.OptionsView.ShowGroupPanel = False
        page.Controls.Add(gdTask)
        Dim dt As DataTable = TaskTable(strType)
        gdTask.DataSource = dt
        gvTask.PopulateColumns()
        SetColumns()
        objMain.gvActiveView = gvTask
        objMain.ActiveTable = dt
    End Sub

    ''' <summary>The caption of a list ("Task In", "Task Out", "Personal") in the user's language.</summary>
    Public Shared Function TypeCaption(ByVal strType As String) As String
        Select Case strType
            Case "Task Out" : Return My.Resources.clsTask_Type_Out
            Case "Personal" : Return My.Resources.clsTask_Type_Personal
            Case Else : Return My.Resources.clsTask_Type_In
        End Select
    End Function

    ''' <summary>
    ''' The rows of a task list: TASKID, TASKTITLE, DUEDATE, CREATIONDATE, PRIORITY, STATUS,
    ''' RECURRENCE, REMINDERDATE, REMINDERTIME, OWNERID, USERID, NEWTASKFLAG, note flags, and the
    ''' name of the other party (OWNERNAME for Task In, USERNAME for Task Out). The table is named
    ''' after the list.
    ''' </summary>
    Public Shared Function TaskTable(ByVal strType As String) As DataTable
        Dim dt As DataTable
        Select Case strType
            Case "Personal"
                dt = DbTable("SELECT TASKID, TASKTITLE, DUEDATE, CREATIONDATE, PRIORITY, STATUS, RECURRENCE, REMINDERDATE, REMINDERTIME, OWNERID, OWNERID AS USERID, 'N' AS NEWTASKFLAG, 'N' AS USERNOTEFLAG, 'N' AS OWNERNOTEFLAG FROM TASK WHERE OWNERID=@P0 ORDER BY DUEDATE", strUserId)
            Case "Task Out"
                dt = DbTable("SELECT T.TASKID, T.TASKTITLE, T.DUEDATE, T.CREATIONDATE, T.PRIORITY, T.STATUS, T.RECURRENCE, T.REMINDERDATE, T.REMINDERTIME, T.OWNERID, T.USERID, T.NEWTASKFLAG, T.USERNOTEFLAG, T.OWNERNOTEFLAG, U.USERNAME FROM TASKROUTING T LEFT JOIN USERMASTER U ON U.USERID=T.USERID WHERE T.OWNERID=@P0 ORDER BY T.DUEDATE", strUserId)
            Case Else
                dt = DbTable("SELECT T.TASKID, T.TASKTITLE, T.DUEDATE, T.CREATIONDATE, T.PRIORITY, T.STATUS, T.RECURRENCE, T.REMINDERDATE, T.REMINDERTIME, T.OWNERID, T.USERID, T.NEWTASKFLAG, T.USERNOTEFLAG, T.OWNERNOTEFLAG, U.USERNAME AS OWNERNAME FROM TASKROUTING T LEFT JOIN USERMASTER U ON U.USERID=T.OWNERID WHERE T.USERID=@P0 ORDER BY T.DUEDATE", strUserId)
        End Select
        dt.TableName = If(strType = "Personal" OrElse strType = "Task Out", strType, "Task In")
        Return dt
    End Function

    Private Sub SetColumns()
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvTask.Columns
            Select Case col.FieldName
                Case "TASKTITLE" : col.Caption = "Title"
                Case "DUEDATE" : col.Caption = "Due date"
                Case "CREATIONDATE" : col.Caption = "Created"
                Case "PRIORITY" : col.Caption = "Priority"
                Case "STATUS" : col.Caption = "Status"
                Case "USERNAME" : col.Caption = "Sent to"
                Case "OWNERNAME" : col.Caption = "From"
                Case Else : col.Visible = False
            End Select
        Next
        gvTask.BestFitColumns()
    End Sub

    ''' <summary>
    ''' The task tool bar follows the focused task (the main window also calls this with a made-up
    ''' handle to set it for the list as filled); the status bar counts the tasks.
    ''' </summary>
    Public Sub gvTask_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvTask.FocusedRowChanged
        Try
            Dim blnRow As Boolean = gvTask.FocusedRowHandle >= 0 AndAlso gvTask.RowCount > 0
            objMain.tbtnNewTask.Enabled = True
            objMain.tbtnEditTask.Enabled = blnRow
            objMain.tbtnDeleteTask.Enabled = blnRow AndAlso strType <> "Task In"
            objMain.tbtnMarkDone.Enabled = blnRow
            objMain.tbtnPriority.Enabled = blnRow
            If blnRow Then objMain.strTaskId = CStr(gvTask.GetFocusedRowCellValue("TASKID"))
            objMain.BarStaticLeftPane.Caption = If(gvTask.RowCount = 0, My.Resources.clsTask_TaskCount0, gvTask.RowCount & " " & My.Resources.clsTask_TaskCount)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>A double click on a task opens it.</summary>
    Private Sub gvTask_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvTask.DoubleClick
        Try
            If gvTask.FocusedRowHandle < 0 Then Exit Sub
            objMain.strTaskId = CStr(gvTask.GetFocusedRowCellValue("TASKID"))
            Dim objTask As New clsTaskManipulation(Nothing, Nothing)
            objTask.EditTask(CStr(gvTask.GetFocusedRowCellValue("STATUS")))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A right click on the list focuses the task under the pointer and shows the task menu (popTask).</summary>
    Private Sub gvTask_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gvTask.MouseUp
        Try
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim hi As ViewInfo.GridHitInfo = gvTask.CalcHitInfo(e.Location)
            If hi.InRow Then gvTask.FocusedRowHandle = hi.RowHandle
            objMain.popTask.ShowPopup(gdTask.PointToScreen(e.Location))
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Overdue open tasks are red, high-priority ones bold, done ones grey.</summary>
    Private Sub gvTask_RowStyle(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles gvTask.RowStyle
        If e.RowHandle < 0 Then Exit Sub
        Dim strStatus As String = CStr(gvTask.GetRowCellValue(e.RowHandle, "STATUS") & "")
        If strStatus = "D" OrElse strStatus = "F" Then
            e.Appearance.ForeColor = Color.Gray
        Else
            Dim objDue As Object = gvTask.GetRowCellValue(e.RowHandle, "DUEDATE")
            If objDue IsNot Nothing AndAlso Not IsDBNull(objDue) AndAlso CDate(objDue) < Now Then e.Appearance.ForeColor = Color.Red
        End If
        If CStr(gvTask.GetRowCellValue(e.RowHandle, "PRIORITY") & "") = "H" Then e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
    End Sub

End Class
