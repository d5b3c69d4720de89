Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

''' <summary>
''' Opening the task dialog: the constructors the task lists and the document menus call, Load
''' (fills the users, the stored task, its documents and notes), the member and document lists
''' and the menu of an attached document.
''' </summary>
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' TaskType is "Task In", "Task Out" or "Personal". TaskId and userORownerName (the other
    ''' party's name) are needed for an existing task. status is "C" pending, "D" done or "F"
    ''' filed; blnTaskReminder marks a dialog opened from a reminder, whose dialogs stay on top.
    ''' </summary>
    Public Sub New(ByVal TaskType As String, ByVal NewTask As Boolean, Optional ByVal TaskId As String = Nothing, Optional ByVal userORownerName As String = Nothing, Optional ByVal status As Char = "C"c, Optional ByVal blnTaskReminder As Boolean = False)
        MyBase.New()
        strTaskType = TaskType
        blnNewTask = NewTask
        strTaskId = TaskId
        strUserOROwnerName = userORownerName
        chStatus = status
        fromTaskReminder = blnTaskReminder
        TaskMember = New ArrayList
        TaskMemberId = New Collection
        MemberName = New ArrayList
        userid = New ArrayList
        username = New ArrayList
        EventAddDocList = New ArrayList
        EventRemoveDocList = New ArrayList
        dsetTask = New DataSet
        dtDoc = New DataTable
        dtDoc.Columns.Add("ICON", GetType(Image))
        dtDoc.Columns.Add("FILENAME", GetType(String))
        dtDoc.Columns.Add("FILEPATH", GetType(String))
        ' Set before InitializeComponent and cleared at the end of Load, so the values the designer
        ' and the stored task put in the date editors do not count as changes.
        blnFormLoad = True
        InitializeComponent()
        AddHandler chkMarkDone.CheckedChanged, AddressOf chkMarkDone_CheckedChanged
        AddHandler chkForwardTo.CheckedChanged, AddressOf chkForwardTo_CheckedChanged
        AddHandler gvNotes.RowStyle, AddressOf gvNotes_RowStyle
        AddHandler layoutIcon.CustomDrawCardFieldValue, AddressOf layoutIcon_CustomDrawCardFieldValue
        AddHandler layoutIcon.DoubleClick, AddressOf layoutIcon_DoubleClick
        AdjustComponent()
    End Sub

    ''' <summary>A new task with the documents (comma-separated IDs) already attached.</summary>
    Public Sub New(ByVal TaskType As String, ByVal DocumentsId As String)
        MyClass.New(TaskType, True)
        Me.DocumentsId = DocumentsId
    End Sub

    ''' <summary>Set when the task is created or edited from the calendar.</summary>
    Public Property blnScheduler() As Boolean
        Get
            Return _blnScheduler
        End Get
        Set(ByVal value As Boolean)
            _blnScheduler = value
        End Set
    End Property

    Private Sub frmNewTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            gdIcon.DataSource = dtDoc
            layoutIcon.PopulateColumns()
            layoutIcon.Columns("FILEPATH").Visible = False
            Select Case chStatus
                Case "C"c
                    Me.Text = strDVTitleClient & " - " & If(blnNewTask, "New Task", "Edit Task")
                Case Else
                    ' Done and filed tasks are shown read-only; a filed one cannot be saved.
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    lnkAddDoc.Enabled = False
                    If chStatus = "F"c Then
                        cmdSave.Enabled = False
                        Me.Text = strDVTitleClient & " - Filed Task"
                    Else
                        Me.Text = strDVTitleClient & " - Done Task"
                    End If
            End Select

            ' The users a task can go to, and the user's favourite members.
            arrParam = New ArrayList From {"OWNERID"}
            arrValue = New ArrayList From {strUserId}
            objDB.storeProcedureDataset("GETALLUSERS", dsetTask, arrParam, arrValue, "All Users")
            objDB.storeProcedureDataset("GETTASKMEMBER", dsetTask, arrParam, arrValue, "Member Users")
            For Each row As DataRow In dsetTask.Tables("All Users").Rows
                userid.Add(row("USERID").ToString)
                username.Add(row("USERNAME").ToString)
                If row("USERID").ToString <> strUserId Then
                    cmbForwardUser.Properties.Items.Add(New DataItem(row("USERNAME").ToString, row("USERID").ToString))
                End If
            Next
            For Each row As DataRow In dsetTask.Tables("Member Users").Rows
                MemberName.Add(row("MEMBERNAME").ToString)
            Next
            cmbForwardUser.Enabled = False
            txtForwardedNote.Enabled = False

            If blnNewTask Then
                dtpDueDate.EditValue = Today.AddDays(1)
                rbtnPriority.SelectedIndex = 1
                If strTaskType = "Task Out" Then
                    ' Setting index 1 fills the list through SelectedIndexChanged; index 0 is the
                    ' designer's, so the list is filled directly.
                    If CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.TASKSUSERS, Nothing)) = "FAVORITES" Then
                        rbtnUsers.SelectedIndex = 1
                    Else
                        rbtnUsers_SelectedIndexChanged(Me, EventArgs.Empty)
                    End If
                End If
                If Not String.IsNullOrEmpty(DocumentsId) Then
                    For Each strId As String In DocumentsId.Split(","c)
                        Dim strPath As String = GetPath(strId, "N")
                        AddDocs(strPath.Substring(strPath.IndexOf(">") + 1), "\" & strPath.Substring(0, strPath.IndexOf(">")), True)
                    Next
                End If
            Else
                LoadTask()
            End If
            blnFormLoad = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Fills the dialog from the stored task (TASKREADER), its documents and notes.</summary>
    Private Sub LoadTask()
        arrParam = New ArrayList From {"TASKID", "TASKTYPE"}
        arrValue = New ArrayList From {strTaskId, strTaskType.ToUpper(Cl_En)}
        Dim dtTask As DataTable = objDB.storeProcedureDataTable("TASKREADER", arrParam, arrValue)
        If dtTask.Rows.Count = 0 Then Exit Sub
        Dim row As DataRow = dtTask.Rows(0)
        txtTaskTitle.Text = row("TASKTITLE").ToString
        txtTaskTitle1.Text = txtTaskTitle.Text
        If row("DUEDATE") Is DBNull.Value Then
            dtpDueDate.EditValue = Nothing
        Else
            dtpDueDate.EditValue = row("DUEDATE")
        End If
        dtpDueDate1.Text = dtpDueDate.Text
        ' "H" is High (index 0); anything else Normal.
        rbtnPriority.SelectedIndex = If(row("PRIORITY").ToString = "H", 0, 1)
        rbtnPriority1.Text = rbtnPriority.Properties.Items(rbtnPriority.SelectedIndex).Description
        If row("REMINDERDATE") IsNot DBNull.Value Then
            ' Checking first: turning the reminder on fills both editors with Now.
            cbxReminder.Checked = True
            dtpReminderDate.EditValue = row("REMINDERDATE")
            If row("REMINDERTIME") IsNot DBNull.Value Then
                dtpReminderTime.EditValue = CDate(row("REMINDERTIME").ToString)
            End If
        End If
        If row("RECURRENCE") IsNot DBNull.Value Then
            cbxRepeatTask.Checked = True
            For idx As Integer = 0 To rbtnTaskRecurrence.Properties.Items.Count - 1
                If rbtnTaskRecurrence.Properties.Items(idx).Description.StartsWith(row("RECURRENCE").ToString) Then
                    rbtnTaskRecurrence.SelectedIndex = idx
                End If
            Next
        End If
        If strTaskType = "Task In" Then
            lblAssignby.Text = String.Format("Assigned by {0}", strUserOROwnerName)
            If row("USERNOTEFLAG") IsNot DBNull.Value Then chUserNoteFlag = CChar(row("USERNOTEFLAG").ToString)
        ElseIf strTaskType = "Task Out" Then
            lblAssignby.Text = String.Format("Assigned to {0}", strUserOROwnerName)
            If row("OWNERNOTEFLAG") IsNot DBNull.Value Then chOwnerNoteFlag = CChar(row("OWNERNOTEFLAG").ToString)
        End If
        If row("NEWTASKFLAG") IsNot DBNull.Value AndAlso row("NEWTASKFLAG").ToString <> "" Then chNewTaskFlag = CChar(row("NEWTASKFLAG").ToString)
        If row("STATUS").ToString = "D" Then
            chkMarkDone.Checked = True
            chkMarkDonePersonal.Checked = True
        End If

        arrParam = New ArrayList From {"TASKID"}
        arrValue = New ArrayList From {strTaskId}
        For Each drDoc As DataRow In objDB.storeProcedureDataTable("GET_TASK_DOCUMENTS", arrParam, arrValue).Rows
            Dim strPath As String = GetPath(drDoc("FILEID").ToString, "N")
            If String.IsNullOrEmpty(strPath) OrElse Not strPath.Contains(">") OrElse strPath = "FALSE>FALSE" Then
                AddDocs(drDoc("FILENAME").ToString, drDoc("FILEID").ToString)
            Else
                AddDocs(strPath.Substring(strPath.IndexOf(">") + 1), strPath.Substring(0, strPath.IndexOf(">")))
            End If
        Next
        If strTaskType <> "Personal" Then
            FillNotesEvents()
            SetTaskAsRead()
        End If
    End Sub

    ''' <summary>
    ''' Lists a document on the task: namePath is its name path, idPath its ID path (the ID is the
    ''' last part). blnNew marks a document the user adds now, reported as added on save.
    ''' </summary>
    Private Sub AddDocs(ByVal namePath As String, ByVal idPath As String, Optional ByVal blnNew As Boolean = False)
        Dim dr As DataRow = dtDoc.NewRow
        Dim strName As String = Path.GetFileName(namePath)
        dr("FILENAME") = strName
        dr("FILEPATH") = idPath
        Dim strId As String = idPath.Substring(idPath.LastIndexOf("\") + 1)
        dr("ICON") = getLargeIcon(If(strId.StartsWith("FL"), Path.GetExtension(strName), ""))
        dtDoc.Rows.Add(dr)
        If blnNew Then
            If EventRemoveDocList.Contains(strName) Then
                EventRemoveDocList.Remove(strName)
            Else
                EventAddDocList.Add(strName)
            End If
        End If
    End Sub

    ''' <summary>After a personal task is saved, the task lists of the main window show it.</summary>
    Private Sub refreshPersonalTasks()
        refreshDataSource()
        objMain.trvTask.Refresh()
    End Sub

#Region "Members"
    Private Sub rbtnUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnUsers.SelectedIndexChanged
        Try
            ' Index 0 lists every user, index 1 the favourite members (editable through the link).
            ' Names already on the task stay out of the list.
            lbUsers.Items.Clear()
            clbUsers.Items.Clear()
            Dim tbl As DataTable = If(rbtnUsers.SelectedIndex = 1, dsetTask.Tables("Member Users"), dsetTask.Tables("All Users"))
            Dim col As String = If(rbtnUsers.SelectedIndex = 1, "MEMBERNAME", "USERNAME")
            lblEditMembers.Text = If(rbtnUsers.SelectedIndex = 1, "Edit", "")
            If tbl Is Nothing Then Exit Sub
            For Each row As DataRow In tbl.Rows
                clbUsers.Items.Add(row(col).ToString, TaskMember.Contains(row(col).ToString))
                If Not TaskMember.Contains(row(col).ToString) Then
                    lbUsers.Items.Add(row(col).ToString)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub clbUsers_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbUsers.ItemCheck
        Try
            ' The checked list shows the same users as the list box; checking one makes it a member.
            Dim strName As String = clbUsers.Items(e.Index).ToString
            If e.State = CheckState.Checked Then
                If Not TaskMember.Contains(strName) Then
                    TaskMember.Add(strName)
                    lbTaskMembers.Items.Add(strName)
                    lbUsers.Items.Remove(strName)
                End If
            ElseIf TaskMember.Contains(strName) Then
                TaskMember.Remove(strName)
                lbTaskMembers.Items.Remove(strName)
                lbUsers.Items.Add(strName)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMember.Click, lbUsers.DoubleClick
        Try
            Dim items As New ArrayList
            For Each idx As Integer In lbUsers.SelectedIndices
                items.Add(lbUsers.Items(idx))
            Next
            For Each item As Object In items
                TaskMember.Add(item)
                lbTaskMembers.Items.Add(item)
                lbUsers.Items.Remove(item)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemoveMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveMember.Click, lbTaskMembers.DoubleClick
        Try
            Dim items As New ArrayList
            For Each idx As Integer In lbTaskMembers.SelectedIndices
                items.Add(lbTaskMembers.Items(idx))
            Next
            For Each item As Object In items
                ' In the favourites view only favourites go back to the list.
                If rbtnUsers.SelectedIndex = 0 OrElse MemberName.Contains(item) Then
                    lbUsers.Items.Add(item)
                End If
                TaskMember.Remove(item)
                lbTaskMembers.Items.Remove(item)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddAllMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAllMembers.Click
        Try
            For Each item As Object In lbUsers.Items
                lbTaskMembers.Items.Add(item)
                TaskMember.Add(item)
            Next
            lbUsers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemoveAllMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAllMembers.Click
        Try
            For Each item As Object In lbTaskMembers.Items
                If rbtnUsers.SelectedIndex = 0 OrElse MemberName.Contains(item) Then
                    lbUsers.Items.Add(item)
                End If
            Next
            lbTaskMembers.Items.Clear()
            TaskMember.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAddnotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddnotes.Click
        Try
            ' The receiver writes as member ("M"), the sender as owner ("O").
            Dim frmNotes As New frmTaskNotes(strTaskId, If(strTaskType = "Task In", "M"c, "O"c), strUserOROwnerName, chStatus, chNewTaskFlag = "Y"c)
            If fromTaskReminder Then frmNotes.TopMost = True
            frmNotes.ShowDialog()
            frmNotes.Dispose()
            FillNotesEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Document menu"
    ''' <summary>The document the menu works on: the focused card's ID (a shortcut's target).</summary>
    Private Function FocusedDocId() As String
        If layoutIcon.FocusedRowHandle < 0 Then Return Nothing
        Dim strPath As String = layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILEPATH").ToString
        Dim strId As String = strPath.Substring(strPath.LastIndexOf("\") + 1)
        If layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILENAME").ToString.ToUpper(Cl_En).EndsWith(".LNK") Then
            strId = CStr(objDB.cmdExecuteScalar("SELECT LINKTO FROM CONTAINER WHERE FILEID='" & Replace(strId, "'", "''") & "'", False))
        End If
        Return strId
    End Function

    Private Sub gdIcon_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdIcon.MouseUp
        Try
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim strId As String = FocusedDocId()
            If strId Is Nothing Then Exit Sub
            ' Check out for a free file, check in for one this user has out, a check-in request
            ' for one someone else has out.
            Dim blnFile As Boolean = strId.StartsWith("FL")
            Dim blnOut As Boolean = blnFile AndAlso IsCheckOut(strId)
            Dim blnMine As Boolean = blnOut AndAlso IsCheckoutByMe(strId)
            miCheckOut.Visibility = If(blnFile AndAlso Not blnOut, BarItemVisibility.Always, BarItemVisibility.Never)
            miCheckIn.Visibility = If(blnMine, BarItemVisibility.Always, BarItemVisibility.Never)
            miRequestCheckIn.Visibility = If(blnOut AndAlso Not blnMine, BarItemVisibility.Always, BarItemVisibility.Never)
            btnRemove.Enabled = lnkAddDoc.Enabled AndAlso strTaskType <> "Task In"
            popupDocuments.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub miOpen_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miOpen.ItemClick
        layoutIcon_DoubleClick(sender, EventArgs.Empty)
    End Sub

    Private Sub miOpenLocation_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miOpenLocation.ItemClick
        Try
            Dim strId As String = FocusedDocId()
            If strId IsNot Nothing Then OpenLocation(strId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnRemove_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles btnRemove.ItemClick
        Try
            If layoutIcon.FocusedRowHandle < 0 Then Exit Sub
            Dim strName As String = layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILENAME").ToString
            If EventAddDocList.Contains(strName) Then
                EventAddDocList.Remove(strName)
            Else
                EventRemoveDocList.Add(strName)
            End If
            layoutIcon.DeleteRow(layoutIcon.FocusedRowHandle)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub miCheckOut_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckOut.ItemClick
        Try
            Dim strId As String = FocusedDocId()
            If strId Is Nothing Then Exit Sub
            If Not IsFileFolderExist(strId) Then
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf Not (FileFolderRight(strId, MainModule.RIGHT.READ) AndAlso (FileFolderRight(strId, MainModule.RIGHT.OVERWRITEANDDELETE) OrElse FileFolderRight(strId, MainModule.RIGHT.CREATEVERSION))) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf IsCheckOut(strId) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim dt As New DataTable
                dt.Columns.Add("ID")
                dt.Columns.Add("NAME")
                dt.Columns.Add("LINKTO")
                Dim dr As DataRow = dt.NewRow
                dr("ID") = strId
                dr("NAME") = layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILENAME")
                dr("LINKTO") = strId
                Dim objCheckout As New CLSCHECKINCHECKOUT(True, "", "")
                objCheckout.SETCHECKOUTPARAMETER(False, False, False)
                objCheckout.CHECKOUT(dr)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub miCheckIn_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckIn.ItemClick
        Try
            Dim strId As String = FocusedDocId()
            If strId Is Nothing Then Exit Sub
            If Not IsFileFolderExist(strId) Then
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim frmCheckin As New frmCheckin_new(strId)
            If fromTaskReminder Then frmCheckin.TopMost = True
            frmCheckin.ShowDialog(Me)
            frmCheckin.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub miRequestCheckIn_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miRequestCheckIn.ItemClick
        Try
            Dim strId As String = FocusedDocId()
            If strId Is Nothing Then Exit Sub
            If Not IsFileFolderExist(strId) Then
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The request goes to whoever has the document out (sp checked_out_by).
            Dim dtOut As DataTable = objDB.storeProcedureDataTable("checked_out_by", New ArrayList From {"FILEID"}, New ArrayList From {strId})
            If dtOut.Rows.Count = 0 Then Exit Sub
            Dim strFileName As String = layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILENAME").ToString & ">" & strId
            Dim frmReqCheckin As New frmRequestCheckIn(strFileName, dtOut.Rows(0)("CHECKEDOUTBY").ToString)
            frmReqCheckin.Show()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
