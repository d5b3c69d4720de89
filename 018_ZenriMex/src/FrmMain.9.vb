' Handles the main form's task toolbar and menu actions: creating, editing, deleting,
' reprioritising and completing tasks, plus a click handler for the tab control. Each action reads
' the focused row of gvActiveView, stores its TASKID in the shared strTaskId and hands the work to
' a new clsTaskManipulation. For routed tasks it also records a system task event and sends a
' notification to the other party. Most handlers end with setFocus, which searches the grid for
' strTaskId so the same task is focused again. FindNodeDV and FindNodeLC search the tree list
' recursively and share the form-level blnFind and fNode, which neither function clears.
Imports DVCommon
Imports DevExpress.XtraBars

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Tab'd Control"
    ''' <summary>
    ''' When the selected tab page is tagged "&lt;New Tab&gt;", this calls LCMenuEnableDisable and
    ''' turns off the task buttons, print and select-all. If the page has no Tag, Tag.ToString
    ''' throws, and the exception is only logged.
    ''' </summary>
    Private Sub tcMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcmain.Click
        Try
            If tcmain.SelectedTabPage.Tag.ToString = "<New Tab>" Then
                LCMenuEnableDisable("EX", "E", "S")
                ' Only the "Task" module changes toolbar buttons here; the "Search" case does
                ' nothing.
                Select Case strModule
                    Case "Task"
                        tbtnNewTask.Enabled = False
                        tbtnEditTask.Enabled = False
                        tbtnDeleteTask.Enabled = False
                        tbtnMarkDone.Enabled = False
                        tbtnPriority.Enabled = False
                        tbtnFileTask.Enabled = False
                    Case "Search"


                End Select

                mnuPrint.Enabled = False
                mnuSelectAll.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Same pattern in every handler: the full exception text always goes to the log, and
            ' the message box appears only when show_error is True.
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Task"
    ''' <summary>
    ''' Remembers the focused task's id before AddTask so setFocus can return to it afterwards. On
    ''' an empty grid, strTaskId keeps whatever value it held from an earlier action.
    ''' </summary>
    Private Sub tbtnNewTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNewTask.ItemClick, miNewTask.ItemClick
        Try
            If gvActiveView.RowCount <> 0 Then
                strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            End If
            For Each crtControl As Control In tcmain.SelectedTabPage.Controls
                If TypeOf crtControl Is DevExpress.XtraGrid.GridControl Then
                    Dim dtTask As DataTable
                    Dim gridTask As DevExpress.XtraGrid.GridControl = crtControl
                    dtTask = gridTask.DataSource
                End If
            Next
            Dim objtask As clsTaskManipulation
            objtask = New clsTaskManipulation(Nothing, Nothing)
            objtask.AddTask()
            ' Exactly one row after adding means the list was empty before, so every toolbar link
            ' tagged "Task" is switched back on. This reverses what the delete handler does when
            ' the grid becomes empty.
            If gvActiveView.RowCount = 1 Then
                For Each btl As BarItemLink In tbMain.ItemLinks
                    If btl.Item.Tag = "Task" Then
                        btl.Item.Enabled = True
                    End If
                Next
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Linear search comparing each row's TASKID with strTaskId; it focuses the first match and
    ''' stops. When trvTask is visible it scans gvActiveView up to DataRowCount, otherwise gvTasks
    ''' up to RowCount. For example, if strTaskId matches row 3, FocusedRowHandle becomes 3. If
    ''' nothing matches, focus is left where it was.
    ''' </summary>
    Public Sub setFocus()
        Dim i As Integer
        Try
            If trvTask.Visible = True Then
                For i = 0 To gvActiveView.DataRowCount - 1
                    If gvActiveView.GetRowCellValue(i, "TASKID") = strTaskId Then
                        gvActiveView.FocusedRowHandle = i
                        Exit Sub
                    End If
                Next
            Else
                For i = 0 To gvTasks.RowCount - 1
                    If gvTasks.GetRowCellValue(i, "TASKID") = strTaskId Then
                        gvTasks.FocusedRowHandle = i
                        Exit Sub
                    End If
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The grid found on the selected tab supplies the DataTable whose TableName chooses the
    ''' branch; if several grids are present, the last one wins. If the tab holds no grid, dt stays
    ''' Nothing, dt.TableName throws, and the exception is logged.
    ''' </summary>
    Private Sub tbtnEditTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnEditTask.ItemClick, miEditTask.ItemClick
        Dim dt As DataTable
        Dim objTask As clsTaskManipulation
        Dim strstatus As String
        Dim taskid As String

        Try
            For Each crtControl As Control In tcmain.SelectedTabPage.Controls
                If TypeOf crtControl Is DevExpress.XtraGrid.GridControl Then
                    Dim gridTask As DevExpress.XtraGrid.GridControl = crtControl
                    dt = gridTask.DataSource
                End If
            Next
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            taskid = strTaskId
            Select Case dt.TableName
                Case "Task In"
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    ' Single quotes in the id are doubled so it can sit inside the SQL string
                    ' literal. The routed task's status is read fresh from TASKROUTING rather than
                    ' taken from the grid.
                    strstatus = objDB.cmdExecuteScalar("SELECT STATUS FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
                    ' Any scalar result other than "-1" is written into the focused row's STATUS
                    ' and passed to EditTask. On "-1", the STATUS already shown in the grid is
                    ' passed instead.
                    If strstatus <> "-1" Then
                        gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS", strstatus)
                        objTask.EditTask(strstatus)
                    Else
                        objTask.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
                    End If
                    ' The row is located again by TASKID display text, starting from row 0,
                    ' instead of reusing FocusedRowHandle. This way the NEWTASKFLAG check reads
                    ' the edited task's own row.
                    Dim index As Integer = gvActiveView.LocateByDisplayText(0, gvActiveView.Columns("TASKID"), taskid)
                    ' An incoming task still flagged "Y" is marked read through MARK_READ_TASK.
                    ' The data source, task indicators, notify icon and tree are then refreshed,
                    ' so the new-task state shown to the user changes with it.
                    If gvActiveView.GetRowCellValue(index, "NEWTASKFLAG") = "Y" Then
                        ' arrParam and arrValue are form-level parallel lists, holding parameter
                        ' names and their values by position. The Finally block sets both to
                        ' Nothing.
                        arrParam = New System.Collections.ArrayList
                        arrValue = New System.Collections.ArrayList
                        arrParam.Clear()
                        arrValue.Clear()
                        arrParam.Add("TASKID")
                        arrValue.Add(taskid)
                        objDB.storeProcedureNonQuery("MARK_READ_TASK", arrParam, arrValue)
                        objTask.RefreshDataSource()
                        GetTaskIndicators()
                        CheckNotifyIcon()
                        trvTask.Refresh()
                    End If
                ' Outgoing tasks get the same fresh status lookup but never run the mark-read
                ' step.
                Case "Task Out"
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    strstatus = objDB.cmdExecuteScalar("SELECT STATUS FROM TASKROUTING WHERE TASKID='" & Replace(strTaskId, "'", "''") & "'", False)
                    If strstatus <> "-1" Then
                        gvActiveView.SetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS", strstatus)
                        objTask.EditTask(strstatus)
                    Else
                        objTask.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
                    End If

                ' Personal tasks skip the TASKROUTING lookup and edit with the grid's STATUS.
                Case "Personal"
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    objTask.EditTask(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS"))
            End Select
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            arrParam = Nothing
            arrValue = Nothing
            ' objTask is released here only when show_error is True.
            If show_error = True Then
                objTask = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After the user confirms, DeleteTask(False) runs when the focused row has no RECURRENCE, the
    ''' second tree node is selected, or STATUS is "D"; any other task gets DeleteTask(True). Or
    ''' does not short-circuit, so all three tests run every time and trvTask.Nodes(1) must exist.
    ''' Choosing anything but Yes deletes nothing.
    ''' </summary>
    Private Sub tbtnDeleteTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeleteTask.ItemClick, miDeleteTask.ItemClick
        Try
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "RECURRENCE") Is DBNull.Value Or trvTask.Nodes(1).Selected Or gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS") = "D" Then
                If (New frmYesNo("Task", Nothing, Nothing, False, "") With {.TopMost = True}).ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    Dim objTask As clsTaskManipulation
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    objTask.DeleteTask(False)
                End If
            Else
                If (New frmYesNo("Task", Nothing, Nothing, False, "") With {.TopMost = True}).ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    Dim objTask As clsTaskManipulation
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    objTask.DeleteTask(True)
                End If
            End If


            ' Once the grid is empty, every "Task"-tagged link except tbtnNewTask is disabled,
            ' leaving creation as the only task action.
            If gvActiveView.RowCount = 0 Then
                For Each btl As BarItemLink In tbMain.ItemLinks
                    If btl.Item.Tag = "Task" And btl.Item.Name <> "tbtnNewTask" Then
                        btl.Item.Enabled = False
                    End If
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Toggles priority between "H" and "N" and records a CHANGEPRIORITY event carrying the new
    ''' value. Tasks whose id starts with "TR" also send a notification.
    ''' </summary>
    Private Sub tbtnPriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPriority.ItemClick, miPriority.ItemClick
        Dim objTask As clsTaskManipulation
        Try
            For Each crtControl As Control In tcmain.SelectedTabPage.Controls
                If TypeOf crtControl Is DevExpress.XtraGrid.GridControl Then
                    Dim dtTask As DataTable
                    Dim gridTask As DevExpress.XtraGrid.GridControl = crtControl
                    dtTask = gridTask.DataSource
                End If
            Next
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            objTask = New clsTaskManipulation(Nothing, Nothing)
            ' Only "H" counts as high: a row with "H" becomes "N", and any other value, including
            ' an empty one, becomes "H". For example, PRIORITY "N" leads to SetPriority("H"c), and
            ' the event is logged with "H".
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PRIORITY") = "H" Then
                objTask.SetPriority("N"c)
                AddSystemTaskEvent(SYSTEMTASKEVENT.CHANGEPRIORITY, strTaskId, "", "", "N", "", "D", "", "", "")
                If gvActiveView.RowCount > 0 And strTaskId.StartsWith("TR") Then
                    ' The notification goes to the other side of the task. If the current user is
                    ' the OWNERID, the row's USERID is notified; otherwise the OWNERID is.
                    If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_Priority_High2Normal & " " & My.Resources.Resources.Mod_by & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    Else
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_Priority_High2Normal & " " & My.Resources.Resources.Mod_by & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    End If
                End If
            Else
                objTask.SetPriority("H"c)
                AddSystemTaskEvent(SYSTEMTASKEVENT.CHANGEPRIORITY, strTaskId, "", "", "H", "", "D", "", "", "")
                If gvActiveView.RowCount > 0 And strTaskId.StartsWith("TR") Then
                    If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_Priority_Normal2High & My.Resources.Resources.Mod_by & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    Else
                        CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_Priority_Normal2High & My.Resources.Resources.Mod_by & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                    End If
                End If
            End If
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            objTask = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Depth-first search for the node whose PATH equals strIDPath. It checks parNode itself first,
    ''' then each child: childless children are compared directly, and children with their own nodes
    ''' are searched by recursion, which compares them on entry. The result is held in the shared
    ''' fNode and blnFind.
    ''' </summary>
    Function FindNodeDV(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strIDPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim fndnode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            ' Once blnFind is True, every call returns fNode at once, which unwinds the recursion.
            ' The caller must set blnFind to False before a new search, or the previous node comes
            ' back. If no node matches, the function returns whatever fNode already held; after a
            ' caught exception it returns Nothing.
            If blnFind = True Then
                Return fNode
            End If
            If parNode.Item("PATH") = strIDPath Then
                blnFind = True
                fNode = parNode
                Return fNode
            Else
                For Each fndnode In parNode.Nodes
                    If fndnode.FirstNode Is Nothing Then
                        If fndnode.Item("PATH") = strIDPath Then
                            fNode = fndnode
                            blnFind = True
                            Exit For
                        End If
                    Else
                        FindNodeDV(fndnode, strIDPath)
                        If blnFind = True Then
                            Exit For
                        End If
                    End If

                Next
            End If
            Return fNode
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Same search as FindNodeDV, but each node's PATH is compared with the selected tab page's
    ''' Tag. It finds the tree node matching the current tab, under the same blnFind and fNode
    ''' rules.
    ''' </summary>
    Function FindNodeLC(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim fndnode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            If blnFind = True Then
                Return fNode
            End If
            If parNode.Item("PATH") = tcmain.SelectedTabPage.Tag Then
                blnFind = True
                fNode = parNode
                Return fNode
            Else
                For Each fndnode In parNode.Nodes
                    If fndnode.FirstNode Is Nothing Then
                        If fndnode.Item("PATH") = tcmain.SelectedTabPage.Tag Then
                            fNode = fndnode
                            blnFind = True
                            Exit For
                        End If
                    Else
                        FindNodeLC(fndnode)
                        If blnFind = True Then
                            Exit For
                        End If
                    End If

                Next
            End If
            Return fNode
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Toggles the focused task between done and pending. A STATUS of "C" becomes "D" and is logged
    ''' as MARKDONE; any other status becomes "C" and is logged as MARKUNDONE. Ids starting with
    ''' "TK" change status only, with no event or notification.
    ''' </summary>
    Private Sub tbtnMarkDone_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMarkDone.ItemClick, miMarkDone.ItemClick
        Dim objTask As clsTaskManipulation
        Try
            For Each crtControl As Control In tcmain.SelectedTabPage.Controls
                If TypeOf crtControl Is DevExpress.XtraGrid.GridControl Then
                    Dim dtTask As DataTable
                    Dim gridTask As DevExpress.XtraGrid.GridControl = crtControl
                    dtTask = gridTask.DataSource
                End If
            Next
            strTaskId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKID")
            objTask = New clsTaskManipulation(Nothing, Nothing)
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "STATUS") = "C" Then
                ' NEWTASKFLAG is read before the status is changed and is used only in the
                ' non-owner branch below.
                Dim Isnewtask As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NEWTASKFLAG")
                If strTaskId.StartsWith("TK") = False Then
                    AddSystemTaskEvent(SYSTEMTASKEVENT.MARKDONE, strTaskId, "", "", "", "", "D", "", "", "")
                    If gvActiveView.RowCount > 0 Then
                        If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_MarkDoneBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                        Else
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_MarkDoneBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                            ' When a non-owner completes a task still flagged new, the row's
                            ' USERID has its event notifications for this task set to status "R".
                            If Isnewtask = "Y" Then
                                objDB.cmdExecuteNonQuery("UPDATE EVENTNOTIFICATION SET EVENTSTATUS='R' WHERE REFID='" & Replace(strTaskId, "'", "''") & "' AND USERID='" & Replace(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            End If
                        End If
                    End If
                End If
                objTask.setstatus("D"c, Nothing)
            Else
                If strTaskId.StartsWith("TK") = False Then
                    AddSystemTaskEvent(SYSTEMTASKEVENT.MARKUNDONE, strTaskId, "", "", "", "", "D", "", "", "")
                    If gvActiveView.RowCount > 0 Then
                        If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_MarkPendingBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                        Else
                            CreateNotification(strTaskId, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString, gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "TASKTITLE").ToString, My.Resources.Resources.TaskEvent_MarkPendingBy & " " & strUserName, SYSTEMNOFICATIONTYPE.NEWEVENT)
                        End If
                    End If
                End If
                objTask.setstatus("C"c, Nothing)
            End If
            ' The task indicators are refreshed after either status change, before the task is
            ' focused again.
            GetTaskIndicators()
            setFocus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            objTask = Nothing


        End Try
    End Sub


#End Region

End Class
