' Creates or edits a task of one of three kinds, "Task Out", "Task In" or "Personal", and lets the
' user attach vault documents and work with them. The constructors store the task kind, the
' new-task flag, the id and the status, then AdjustComponent lays out the controls. The Load
' handler then applies read-only locks by status and fills the form, either from user and member
' lists for a new outgoing task or from the stored task row and its documents. The member handlers
' keep TaskMember, lbUsers and lbTaskMembers in step, and the document handlers rely on documents
' and lbDocuments staying aligned by index. fbReader is opened during Load for an existing task
' and closed only when the form closes.
Imports ZenriMex
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Namespace Global.ZenleRex
Public Class frmTask
    Private fbcomTaskManager As FbCommand
    ''' <summary>
    ''' WithEvents lets objOpenVault_NewCabinetFolder receive the picker's folder events; the same
    ''' field is reused by each Add click, which disposes the previous picker first.
    ''' </summary>
    Private WithEvents objOpenVault As Openvault.frmOpenvault
    ''' <summary>
    ''' Opened by Load for an existing task and read several times there, then kept open until
    ''' frmTask_Closed closes it.
    ''' </summary>
    Private fbReader As FbDataReader
    Private blnDueDateChanged As Boolean
    ''' <summary>
    ''' True from construction until the end of Load, so the EditValueChanged handlers ignore values
    ''' set while the form is being filled.
    ''' </summary>
    Private blnFormLoad As Boolean
    Private blnReminderChanged As Boolean
    ''' <summary>
    ''' When set, the notes, picker and similar child dialogs are made TopMost so they are not
    ''' hidden behind other windows.
    ''' </summary>
    Private fromTaskReminder As Boolean
    ''' <summary>
    ''' Compared as literal strings throughout: "Task Out", "Task In" or "Personal".
    ''' </summary>
    Private strTaskType As String
    Private blnNewTask As Boolean
    Private strTaskId As String
    ''' <summary>
    ''' The other party of a shared task: Load shows it as the owner for "Task In" and as the user
    ''' for "Task Out", and it is passed on to the notes form.
    ''' </summary>
    Private strUserOROwnerName As String
    ''' <summary>
    ''' Holds the "All Users" and "Member Users" tables that Load fills and the member handlers read
    ''' by row index.
    ''' </summary>
    Private dsetTask As New DataSet
    Private fbdaTask As New FbDataAdapter
    Private fbcomTask As New FbCommand
    Private strQuery As String
    ''' <summary>
    ''' Names already chosen for the task; rbtnUsers_SelectedIndexChanged skips these so a name is
    ''' never offered in lbUsers while it is a member.
    ''' </summary>
    Private TaskMember As New ArrayList
    ''' <summary>
    ''' Member ids keyed by the id's string form; Collection.Add raises an error for a key that is
    ''' already present and Remove raises one for a missing key.
    ''' </summary>
    Private TaskMemberId As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Favorite member names; the remove handlers use it to decide whether a removed name goes back
    ''' into lbUsers while "Favorites" is selected.
    ''' </summary>
    Private MemberName As New ArrayList
    Private userid As New ArrayList
    Private username As New ArrayList
    ''' <summary>
    ''' Int16 loop counter shared by several methods, so a table with more than 32767 rows would
    ''' overflow it.
    ''' </summary>
    Private i As Int16
    ''' <summary>
    ''' Folder-id path of each listed document, kept at the same index as its item in lbDocuments;
    ''' every document handler looks up the path by the list's selected index.
    ''' </summary>
    Private documents As New ArrayList
    Private RoutedDocuments As New ArrayList
    ''' <summary>
    ''' The note flags hold "Y" when the stored row says a note is waiting for this side;
    ''' cmdNotes_Click reads them to decide whether to mark notes read.
    ''' </summary>
    Private chUserNoteFlag As Char = "N"
    Private chOwnerNoteFlag As Char = "N"
    Private chNewTaskFlag As Char = "N"
    ''' <summary>
    ''' Reused by the mouse handlers to hold the pointer position for IndexFromPoint.
    ''' </summary>
    Private HitPoint As New System.Drawing.Point
    Private folImagelist As New ImageList
    Private idx As Int16 = -1
    Private nidx As Int32 = -1
    ''' <summary>
    ''' "C" for editable, "D" for done and "F" for filed, as Load interprets it; the first
    ''' constructor defaults it to "C".
    ''' </summary>
    Private chStatus As Char

    ''' <summary>
    ''' The arguments are stored before InitializeComponent and AdjustComponent because the layout
    ''' reads blnNewTask and strTaskType; blnFormLoad is raised first so change events fired while
    ''' the form is built do not count as user edits.
    ''' </summary>
    Public Sub New(ByVal TaskType As String, ByVal NewTask As Boolean, Optional ByVal TaskId As String = Nothing, Optional ByVal userORownerName As String = Nothing, Optional ByVal status As Char = "C", Optional ByVal blnTaskReminder As Boolean = False)
        MyBase.New()

        Try
            strTaskType = TaskType
            blnNewTask = NewTask
            strTaskId = TaskId
            strUserOROwnerName = userORownerName
            blnFormLoad = True
            InitializeComponent()

            Call AdjustComponent()
            ' Status is stored after the layout because only the Load handler reads it.
            chStatus = status
            fromTaskReminder = blnTaskReminder
        Catch ex As Exception
            ' Errors from construction are shown only when Show_Error is on; this constructor does
            ' not write them to the log.
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        ' Attached after the Try block, so the Save handler is wired even if the layout step
        ' raised an error.
        AddHandler cmdSave.Click, AddressOf cmdSave_Click
    End Sub

    ''' <summary>
    ''' Builds a new task with documents already attached; DocumentsId is a comma-separated list of
    ''' file ids, and each id is resolved through GetPath.
    ''' </summary>
    Public Sub New(ByVal TaskType As String, ByVal DocumentsId As String)
        MyClass.New(TaskType, True)

        Try
            ' Checking the box first raises cbxDocuments_CheckedChanged, which shows the documents
            ' group and grows the form by 143 pixels before any document is added.
            cbxDocuments.Checked = True
            Dim Str() As String
            Str = DocumentsId.Split(",")
            Dim idx As Integer
            Dim path As String
            For idx = 0 To Str.Length - 1
                ' GetPath's result is split at ">": the right part becomes the display name under
                ' a fixed root prefix and the left part, with a leading "\", becomes the folder
                ' id. For "12\34>Docs\a.txt" the name is the prefix plus "\Docs\a.txt" and the id
                ' is "\12\34".
                path = GetPath(Str(idx), "N")
                AddDocs("Docsvault" & "\" & path.Substring(path.IndexOf(">") + 1), "\" & path.Substring(0, path.IndexOf(">")))
            Next

            ' Puts the form back into the editable new-task mode after the documents are added.
            chStatus = "C"
        Catch ex As Exception
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Positions and heights are fixed pixel values for each task kind and mode, worked out with
    ''' the documents group hidden; cbxDocuments_CheckedChanged later adds a fixed height when the
    ''' group is shown. A new "Task In" matches no inner case, so apart from the common hides it
    ''' keeps the designer layout.
    ''' </summary>
    Private Sub AdjustComponent()
        gbxDocuments.Visible = False
        Select Case blnNewTask
            Case False
                gbxTaskAllocation.Visible = False

                Select Case strTaskType
                    Case "Task Out"
                        gbxTaskRecurrence.Visible = False

                        pnlMember.Visible = False
                        gbxReminder.Top = 122
                        pnlOwner.Location = New Point(234, 190)
                        cmdNotes.Location = New Point(398, 196)

                        cbxDocuments.Top = 224
                        gbxDocuments.Top = 251
                        cbxDone.Top = 196
                        cmdSave.Top = 250
                        cmdCancel.Top = 250

                        ' The form heights here are the base sizes; checking the documents box
                        ' adds 117 pixels to these for an existing task.
                        Me.Height = 310
                    Case "Task In"
                        gbxReminder.Visible = False
                        gbxTaskRecurrence.Visible = False

                        pnlOwner.Visible = False
                        pnlMember.Location = New Point(234, 118)
                        cmdNotes.Location = New Point(398, 124)

                        cbxDocuments.Top = 148
                        gbxDocuments.Top = 172
                        cbxDone.Top = 124
                        cmdSave.Top = 172
                        cmdCancel.Top = 172

                        Me.Height = 230
                        ' A received task can't have its title, due date, priority or documents
                        ' changed here; the Done box and Notes button remain available.
                        txtTaskTitle.Properties.ReadOnly = True
                        dtpDueDate.Properties.ReadOnly = True
                        rbtnPriority.Properties.ReadOnly = True
                        cmdAdd.Enabled = False
                        cmdRemove.Enabled = False
                        cmdRemoveAll.Enabled = False
                    Case "Personal"
                        cmdNotes.Visible = False

                        pnlMember.Visible = False
                        pnlOwner.Visible = False

                        cbxDocuments.Top = 284
                        gbxDocuments.Top = 310
                        cbxDone.Top = 258
                        cmdSave.Top = 310
                        cmdCancel.Top = 310
                        Me.Height = 371
                End Select
            ' A new task hides the member and owner panels, the Done box and the Notes button
            ' whatever its kind.
            Case True
                pnlMember.Visible = False
                pnlOwner.Visible = False
                cbxDone.Visible = False
                cmdNotes.Visible = False
                Select Case strTaskType
                    Case "Task Out"
                        gbxTaskRecurrence.Visible = False
                        gbxReminder.Top = 122

                        gbxTaskAllocation.Top = 196
                        cbxDocuments.Top = 370
                        gbxDocuments.Top = 396
                        cmdSave.Top = 370
                        cmdCancel.Top = 370

                        Me.Height = 431
                    Case "Personal"
                        gbxTaskAllocation.Visible = False
                        cbxDocuments.Top = 258
                        gbxDocuments.Top = 284
                        cmdSave.Top = 258
                        cmdCancel.Top = 258
                        Me.Height = 319
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Checking the box seeds both pickers with the current time; unchecking clears them so they
    ''' hold Nothing. When Load checks the box for a stored reminder, it overwrites these seeded
    ''' values right after, and blnFormLoad keeps the change flag from being raised.
    ''' </summary>
    Private Sub cbxReminder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxReminder.CheckedChanged
        Try
            If cbxReminder.Checked = True Then
                pnlReminder.Enabled = True
                dtpReminderDate.EditValue = Now
                dtpReminderTime.EditValue = Now
            Else
                pnlReminder.Enabled = False
                dtpReminderDate.EditValue = Nothing
                dtpReminderTime.EditValue = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only enables or disables the recurrence choice; the chosen index is kept while disabled.
    ''' </summary>
    Private Sub cbxRepeatTask_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxRepeatTask.CheckedChanged
        Try
            If cbxRepeatTask.Checked = True Then
                rbtnTaskRecurrence.Enabled = True

            Else
                rbtnTaskRecurrence.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the caption and the locks by status, then fills the form. A new task gets default
    ''' values and, for "Task Out", the user lists; an existing task is read through TASKREADER and
    ''' GET_TASK_DOCUMENTS. blnFormLoad is lowered only at the end, so values set here do not mark
    ''' the due date or reminder as changed.
    ''' </summary>
    Private Sub frmTask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim alParam As ArrayList
        Dim alValue As ArrayList
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim & " - Task"
            ' The list shares the main form's image list, so icon indices from GetIconIDX refer to
            ' that list.
            lbDocuments.ImageList = objMain.imglstMain
            '-chStatus = "D", the task are Done; read only
            '-chStatus = "F", the tasks are Filed; read only and save button will be disabled
            '-chStatus = "C",Depends on new or existing task;get new or edit task
            Select Case chStatus
                Case "C"
                    If blnNewTask = True Then
                        Me.Text = strDVTitle.Trim & " - New Task"
                    Else
                        Me.Text = strDVTitle.Trim & " - Edit Task"
                    End If
                ' Done tasks lock editing, but unlike Filed tasks the Done box and the Save button
                ' stay usable.
                Case "D"
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    dtpReminderDate.Properties.ReadOnly = True
                    dtpReminderTime.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    rbtnTaskRecurrence.Properties.ReadOnly = True
                    cbxDocuments.Properties.ReadOnly = True
                    cmdAdd.Enabled = False
                    cmdRemove.Enabled = False
                    cmdRemoveAll.Enabled = False
                    Me.Text = strDVTitle.Trim & " - Done Task"
                Case "F"
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    dtpReminderDate.Properties.ReadOnly = True
                    dtpReminderTime.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    rbtnTaskRecurrence.Properties.ReadOnly = True
                    cbxDone.Properties.ReadOnly = True
                    cbxDocuments.Properties.ReadOnly = True
                    cmdAdd.Enabled = False
                    cmdRemove.Enabled = False
                    cmdRemoveAll.Enabled = False
                    cmdSave.Enabled = False
                    cmdCancel.Text = "Close"
                    Me.Text = strDVTitle.Trim & " - Filed Task"
            End Select

            If blnNewTask = True Then
                dtpDueDate.EditValue = Now
                ' Index 1 is the normal priority, matching the existing-task mapping below where
                ' "H" selects 0 and any other value selects 1.
                rbtnPriority.SelectedIndex = 1
                If strTaskType = "Task Out" Then
                    alParam = New ArrayList
                    alValue = New ArrayList
                    alParam.Add("ownerid")
                    alValue.Add(strUserId)
                    ' Both procedures are called with the same owner parameter and fill the named
                    ' tables in dsetTask that the member handlers read by row index.
                    objDB.storeProcedureDataset("GETALLUSERS", dsetTask, alParam, alValue, "All Users")
                    objDB.storeProcedureDataset("GETTASKMEMBER", dsetTask, alParam, alValue, "Member Users")
                    ' userid and username stay parallel: index n of each comes from row n of "All
                    ' Users".
                    For i = 0 To dsetTask.Tables("All Users").Rows.Count - 1
                        userid.Add(dsetTask.Tables("All Users").Rows(i).Item("userid"))
                        username.Add(dsetTask.Tables("All Users").Rows(i).Item("username"))
                    Next
                    For i = 0 To dsetTask.Tables("Member Users").Rows.Count - 1
                        MemberName.Add(dsetTask.Tables("Member Users").Rows(i).Item("membername"))
                    Next
                    ' Selecting index 1 raises SelectedIndexChanged, which fills lbUsers with
                    ' favorites; otherwise the handler is called directly because the selection is
                    ' unchanged and no event would fire.
                    If getXml("TaskUsers") = "Favorites" Then
                        rbtnUsers.SelectedIndex = 1
                    Else
                        Call rbtnUsers_SelectedIndexChanged(Me, New System.EventArgs)
                    End If
                    ' The ampersand makes Alt+S the access key for the renamed button.
                    cmdSave.Text = "&Send"
                End If
            Else
                alParam = New ArrayList
                alValue = New ArrayList
                alParam.Add("taskid")
                alParam.Add("tasktype")
                alValue.Add(strTaskId.Trim)
                alValue.Add(strTaskType.Trim)
                ' The reader is advanced once and every field below comes from that first row. If
                ' no row is returned, the first Item access throws, the catch logs it, and
                ' blnFormLoad stays True.
                fbReader = objDB.storeProcedureReader("TASKREADER", alParam, alValue)
                fbReader.Read()
                txtTaskTitle.Text = fbReader.Item("tasktitle")
                txtTaskTitle.DeselectAll()
                ' A null due date leaves the picker empty instead of raising a conversion error.
                If fbReader.Item("duedate") Is DBNull.Value Then
                    dtpDueDate.EditValue = Nothing
                Else
                    dtpDueDate.EditValue = fbReader.Item("duedate")
                End If

                Select Case fbReader.Item("priority")
                    Case "H"
                        rbtnPriority.SelectedIndex = 0
                    Case Else
                        rbtnPriority.SelectedIndex = 1
                End Select

                alParam = New ArrayList
                alValue = New ArrayList

                alParam.Add("TASKID")
                alValue.Add(strTaskId)
                Dim folrdr As FbDataReader
                ' Each document row is resolved to a display name and a folder id. GetPath's
                ' "False>False" result is treated as unresolved, so the stored id and filename are
                ' used instead: fileid "77" with filename "a.doc" gives "77>a.doc", which becomes
                ' AddDocs("a.doc", "77").
                folrdr = objDB.storeProcedureReader("GET_TASK_DOCUMENTS", alParam, alValue)
                While folrdr.Read()
                    Dim path As String = (GetPath(folrdr.Item("fileid"), "N"))
                    If path = "False>False" Then
                        path = folrdr.Item("fileid") & ">" & folrdr.Item("filename")
                        AddDocs(path.Substring(path.IndexOf(">") + 1), path.Substring(0, path.IndexOf(">")))

                    Else
                        ' The id part here has no leading "\", unlike ids from the second
                        ' constructor and the picker; cmdAdd_Click's duplicate check looks for
                        ' both forms.
                        AddDocs("Docsvault" & "\" & path.Substring(path.IndexOf(">") + 1), path.Substring(0, path.IndexOf(">")))
                    End If

                    ' The first row checks the box, which grows the form by 117 pixels; later rows
                    ' leave it checked, so no further event fires. The lock keeps the list from
                    ' being hidden while it holds documents.
                    cbxDocuments.Checked = True
                    cbxDocuments.Properties.ReadOnly = True
                End While
                folrdr.Close()

                ' Personal tasks keep a reminder and a recurrence; "Task Out" keeps a reminder and
                ' the owner note flag; "Task In" keeps only the user note flag.
                If strTaskType = "Personal" Then
                    If fbReader.Item("reminderdate") Is DBNull.Value Then
                        cbxReminder.Checked = False
                    Else
                        cbxReminder.Checked = True
                        dtpReminderDate.EditValue = fbReader.Item("reminderdate")
                        ' The stored time is converted with CDate before it is put in the time
                        ' picker.
                        dtpReminderTime.EditValue = CDate(fbReader.Item("remindertime"))
                    End If
                    If fbReader.Item("recurrence") Is DBNull.Value Then
                        cbxRepeatTask.Checked = False
                    Else
                        cbxRepeatTask.Checked = True
                        ' The letters D, W, M and Y select recurrence indices 0 to 3; any other
                        ' letter leaves the current selection.
                        Select Case fbReader.Item("recurrence")
                            Case "D"
                                rbtnTaskRecurrence.SelectedIndex = 0
                            Case "W"
                                rbtnTaskRecurrence.SelectedIndex = 1
                            Case "M"
                                rbtnTaskRecurrence.SelectedIndex = 2
                            Case "Y"
                                rbtnTaskRecurrence.SelectedIndex = 3
                        End Select
                    End If
                Else
                    ' The other party is recorded as a member, so it is never offered again in
                    ' lbUsers.
                    TaskMember.Add(strUserOROwnerName)
                    If strTaskType = "Task In" Then
                        lblOwner.Text = strUserOROwnerName
                        If Not (fbReader.Item("usernoteflag") Is DBNull.Value) Then
                            chUserNoteFlag = fbReader.Item("usernoteflag")
                        End If
                    Else
                        If fbReader.Item("reminderdate") Is DBNull.Value Then
                            cbxReminder.Checked = False
                        Else
                            cbxReminder.Checked = True
                            dtpReminderDate.EditValue = fbReader.Item("reminderdate")
                            dtpReminderTime.EditValue = CDate(fbReader.Item("remindertime"))
                        End If
                        lblUser.Text = strUserOROwnerName
                        If Not (fbReader.Item("ownernoteflag") Is DBNull.Value) Then
                            chOwnerNoteFlag = fbReader.Item("ownernoteflag")
                        End If
                    End If
                    ' cmdNotes_Click reads this flag for "Task In" to choose whether the notes
                    ' form opens as new.
                    chNewTaskFlag = fbReader.Item("newtaskflag")
                End If
                ' A stored status of "D" shows the task as done.
                If fbReader.Item("status") = "D" Then
                    cbxDone.Checked = True
                End If
            End If
            blnFormLoad = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on success and on error, disposing the database object's shared command after
            ' the stored-procedure calls.
            objDB.fbCmd.Dispose()
            alParam = Nothing
            alValue = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while the link reads "Edit", which rbtnUsers_SelectedIndexChanged sets for the
    ''' favorites view. After the modal member editor closes, it reloads the member table and
    ''' MemberName, then rebuilds lbUsers.
    ''' </summary>
    Private Sub lblEditMembers_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEditMembers.LinkClicked
        Try
            If lblEditMembers.Text = "Edit" Then
                ' This local variable hides the TaskMember field only inside this block.
                Dim TaskMember As New frmTaskMember
                TaskMember.ShowDialog()
                TaskMember.Dispose()
                dsetTask.Tables("Member Users").Clear()
                Dim alParam As New ArrayList
                Dim alValue As New ArrayList
                alParam.Add("userid")
                alValue.Add(strUserId)
                objDB.storeProcedureDataset("GETTASKMEMBER", dsetTask, alParam, alValue, "Member Users")
                MemberName.Clear()
                For i = 0 To dsetTask.Tables("Member Users").Rows.Count - 1
                    MemberName.Add(dsetTask.Tables("Member Users").Rows(i).Item("membername"))
                Next
                Call rbtnUsers_SelectedIndexChanged(Me, New System.EventArgs)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lbUsers from the table that matches the chosen option, leaving out names already in
    ''' TaskMember. With "All Users" rows A, B and C and B already a member, the list shows A and C.
    ''' The "All" view blanks the link text, so the Edit action does nothing there.
    ''' </summary>
    Private Sub rbtnUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnUsers.SelectedIndexChanged
        Try
            lbUsers.Items.Clear()
            If rbtnUsers.Properties.Items.Item(rbtnUsers.SelectedIndex).Description = "All" Then
                lblEditMembers.Text = Nothing
                For i = 0 To dsetTask.Tables("All Users").Rows.Count - 1
                    If Not TaskMember.Contains(dsetTask.Tables("All Users").Rows(i).Item("username")) Then
                        lbUsers.Items.Add(dsetTask.Tables("All Users").Rows(i).Item("username"))
                    End If
                Next
            Else
                lblEditMembers.Text = "Edit"
                For i = 0 To dsetTask.Tables("Member Users").Rows.Count - 1
                    If Not TaskMember.Contains(dsetTask.Tables("Member Users").Rows(i).Item("membername")) Then
                        lbUsers.Items.Add(dsetTask.Tables("Member Users").Rows(i).Item("membername"))
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The checked index is used directly as a row index in the matching table, so the checked list
    ''' must hold the rows in table order. Checking adds the name to the members list and TaskMember
    ''' and the id to TaskMemberId; unchecking removes all three.
    ''' </summary>
    Private Sub clbUsers_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbUsers.ItemCheck
        Try
            If e.State = CheckState.Checked Then
                If rbtnUsers.Properties.Items.Item(rbtnUsers.SelectedIndex).Description = "All Users" Then
                    lbTaskMembers.Items.Add(dsetTask.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                    TaskMember.Add(CType(clbUsers.Items.Item(e.Index), DevExpress.XtraEditors.Controls.ListBoxItem).ToString)
                    TaskMemberId.Add(dsetTask.Tables("All Users").Rows(e.Index).Item("USERID"), CStr(dsetTask.Tables("All Users").Rows(e.Index).Item("USERID")))
                Else
                    lbTaskMembers.Items.Add(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERNAME"))
                    TaskMember.Add(CType(clbUsers.Items.Item(e.Index), DevExpress.XtraEditors.Controls.ListBoxItem).ToString)
                    TaskMemberId.Add(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERID"), CStr(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERID")))
                End If
            Else
                If rbtnUsers.Properties.Items.Item(rbtnUsers.SelectedIndex).Description = "All Users" Then
                    lbTaskMembers.Items.Remove(dsetTask.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                    TaskMember.Remove(CType(clbUsers.Items.Item(e.Index), DevExpress.XtraEditors.Controls.ListBoxItem).ToString)
                    TaskMemberId.Remove(CStr(dsetTask.Tables("All Users").Rows(e.Index).Item("USERID")))
                Else
                    lbTaskMembers.Items.Remove(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERNAME"))
                    TaskMember.Remove(CType(clbUsers.Items.Item(e.Index), DevExpress.XtraEditors.Controls.ListBoxItem).ToString)
                    TaskMemberId.Remove(CStr(dsetTask.Tables("Member Users").Rows(e.Index).Item("MEMBERID")))

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Indices are copied first because removing items shifts the selection. Removal runs from the
    ''' last copied index back, so earlier indices still point at the right items: with 1 and 3
    ''' selected, item 3 goes first and item 1 is still valid.
    ''' </summary>
    Private Sub cmdAddMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMember.Click
        Try
            Dim i As Int16
            Dim intItem(lbUsers.SelectedIndices.Count) As Int16
            For i = 0 To lbUsers.SelectedIndices.Count - 1
                intItem(i) = lbUsers.SelectedIndices(i)
            Next
            For i = 0 To lbUsers.SelectedIndices.Count - 1
                TaskMember.Add(lbUsers.Items.Item(intItem(i)))
                lbTaskMembers.Items.Add(lbUsers.Items.Item(intItem(i)))
            Next
            For i = lbUsers.SelectedIndices.Count - 1 To 0 Step -1
                lbUsers.Items.Remove(lbUsers.Items.Item(intItem(i)))
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected members back to lbUsers. Under "Favorites" only names in MemberName
    ''' return to the list, and the others just leave the member list; under any other option every
    ''' name returns. Removal runs backwards for the same index-shift reason as in
    ''' cmdAddMember_Click.
    ''' </summary>
    Private Sub cmdRemoveMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveMember.Click
        Try
            Dim i As Int16
            Dim intItem(lbTaskMembers.SelectedIndices.Count) As Int16

            For i = 0 To lbTaskMembers.SelectedIndices.Count - 1
                intItem(i) = lbTaskMembers.SelectedIndices(i)
            Next

            For i = 0 To lbTaskMembers.SelectedIndices.Count - 1
                If rbtnUsers.Properties.Items.Item(rbtnUsers.SelectedIndex).Description = "Favorites" Then
                    If MemberName.Contains(lbTaskMembers.Items.Item(intItem(i))) Then
                        lbUsers.Items.Add(lbTaskMembers.Items.Item(intItem(i)))
                    End If
                Else
                    lbUsers.Items.Add(lbTaskMembers.Items.Item(intItem(i)))
                End If
            Next

            For i = lbTaskMembers.SelectedIndices.Count - 1 To 0 Step -1
                TaskMember.Remove(lbTaskMembers.Items.Item(intItem(i)))
                lbTaskMembers.Items.Remove(lbTaskMembers.Items.Item(intItem(i)))
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns names to lbUsers by the same favorites rule as cmdRemoveMember_Click, then empties
    ''' both the member list and TaskMember.
    ''' </summary>
    Private Sub cmdRemoveAllMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAllMembers.Click
        Try
            Dim lst As Object
            For Each lst In lbTaskMembers.Items
                If rbtnUsers.Properties.Items.Item(rbtnUsers.SelectedIndex).Description = "Favorites" Then
                    If MemberName.Contains(lst) Then
                        lbUsers.Items.Add(lst)
                    End If
                Else
                    lbUsers.Items.Add(lst)
                End If
            Next
            lbTaskMembers.Items.Clear()
            TaskMember.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves every offered name into the member list and TaskMember, then empties lbUsers.
    ''' </summary>
    Private Sub cmdAddAllMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAllMembers.Click
        Try
            Dim lst As Object
            For Each lst In lbUsers.Items
                lbTaskMembers.Items.Add(lst)
                TaskMember.Add(lst)
            Next
            lbUsers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing raises frmTask_Closed, which closes the reader held since Load.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only an existing task opened fbReader in Load, so a new task has no reader to close.
    ''' </summary>
    Private Sub frmTask_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            If blnNewTask = False Then
                fbReader.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A note flagged unread is first marked read through mark_read_task_note, and the open grid,
    ''' the unread counter and the task tree are refreshed. The notes form then opens in mode "M"
    ''' for "Task In", where chNewTaskFlag decides whether it starts new, and in mode "O" for any
    ''' other kind, which always passes False.
    ''' </summary>
    Private Sub cmdNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotes.Click
        Try

            Dim alParam As ArrayList = New ArrayList
            Dim alValue As ArrayList = New ArrayList
            Dim frmNotes As frmTaskNotes
            If strTaskType = "Task In" Then
                If chUserNoteFlag = "Y" Then
                    alParam.Add("tasktype")
                    alParam.Add("taskid")
                    alValue.Add("Task In")
                    alValue.Add(strTaskId)
                    objDB.storeProcedureNonQuery("mark_read_task_note", alParam, alValue)
                    refreshDataSource()
                    ' The global unread count for incoming tasks drops by one for each click that
                    ' finds the flag set to "Y".
                    NewTaskInNotes = NewTaskInNotes - 1
                    objMain.trvTask.Refresh()
                End If
                '-------------------------------------------------------------------------
                '-Task In/Task Out form to open task notes in merge mode. tasks notes form would be new or in view only mode
                'depending on chNewTaskFlag and chStatus
                '-------------------------------------------------------------------------
                If chNewTaskFlag = "Y" Then
                    frmNotes = New frmTaskNotes(strTaskId, "M", strUserOROwnerName, chStatus, True)
                Else
                    frmNotes = New frmTaskNotes(strTaskId, "M", strUserOROwnerName, chStatus, False)
                End If
            Else

                '------------------------------------------------------------------------
                '-Task out form to open task notes in owner mode.task notes form would be new or in view only mode
                'depending on chOwnerNoteFlag and chStatus
                '------------------------------------------------------------------------
                If chOwnerNoteFlag = "Y" Then
                    alParam.Clear()
                    alValue.Clear()
                    alParam.Add("tasktype")
                    alParam.Add("taskid")
                    alValue.Add("Task Out")
                    alValue.Add(strTaskId)
                    objDB.storeProcedureNonQuery("mark_read_task_note", alParam, alValue)
                    refreshDataSource()
                    NewTaskOutNotes = NewTaskOutNotes - 1
                    objMain.trvTask.Refresh()
                End If
                frmNotes = New frmTaskNotes(strTaskId, "O", strUserOROwnerName, chStatus, False)
            End If
            ' Opened from a reminder, the notes form stays on top so it is not hidden behind the
            ' reminder window.
            If fromTaskReminder = True Then
                frmNotes.TopMost = True
            End If
            frmNotes.ShowDialog()
            frmNotes.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds or subtracts the same height, so toggling the box twice restores the layout. An
    ''' existing "Task Out" form 310 pixels high becomes 427 when checked and 310 again when
    ''' unchecked; a new task uses 143 instead of 117.
    ''' </summary>
    Private Sub cbxDocuments_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDocuments.CheckedChanged
        Try
            Dim intHeight As Int16
            If blnNewTask = True Then
                intHeight = 143
            Else
                intHeight = 117
            End If
            If cbxDocuments.Checked = True Then
                cmdSave.Top += intHeight
                cmdCancel.Top += intHeight
                Me.Height += intHeight
                gbxDocuments.Visible = True
            Else
                cmdSave.Top -= intHeight
                cmdCancel.Top -= intHeight
                Me.Height -= intHeight

                gbxDocuments.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vault picker for files and adds each picked entry it is allowed to read. tmpstr is
    ''' the last segment of the picked id path, so "\5\12\40" gives "40". Rights and duplicate
    ''' problems are counted over the whole pick and reported once each after the loop.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim blnAlready As Boolean
            Dim blnRight As Boolean = True


            If Not objOpenVault Is Nothing Then
                objOpenVault.Dispose()
            End If
            objOpenVault = New Openvault.frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False)
            If fromTaskReminder = True Then
                objOpenVault.TopMost = True
            End If
            objOpenVault.blnfile = True
            objOpenVault.Text = strDVTitle & " - Route Document"
            objOpenVault.btnOk.Text = "Add"
            objOpenVault.ShowDialog()
            Dim i As Int16
            Dim tmpstr As String
            For i = 0 To objOpenVault.arrIDPath.Count - 1
                tmpstr = objOpenVault.arrIDPath(i).ToString.Substring(objOpenVault.arrIDPath(i).ToString.LastIndexOf("\") + 1)
                If objOpenVault.arrNamePath(i).ToString.EndsWith(".lnk") = True Then
                    ' A shortcut is replaced by its target: the container row's linkto gives the
                    ' target id, and both the name and id paths are rebuilt from GetPath the same
                    ' way the second constructor does. Single quotes are doubled so the id fits
                    ' inside the quoted literal.
                    tmpstr = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(tmpstr, "'", "''") & "'", False)
                    Dim oth As String = GetPath(tmpstr, "N")
                    objOpenVault.arrNamePath(i) = "Docsvault" & "\" & oth.Substring(oth.IndexOf(">") + 1)
                    objOpenVault.arrIDPath(i) = "\" & oth.Substring(0, oth.IndexOf(">"))
                End If
                ' Entries without read rights are skipped and raise one warning after the loop.
                If FileFolderRight(tmpstr, MainModule.RIGHT.FREAD, Nothing) Then

                    ' Stored ids may or may not start with "\" depending on where they came from,
                    ' so both forms are checked before adding.
                    If (Not documents.Contains(objOpenVault.arrIDPath(i))) And (Not documents.Contains(objOpenVault.arrIDPath(i).ToString.Substring(1))) Then
                        AddDocs(objOpenVault.arrNamePath(i), objOpenVault.arrIDPath(i))
                    Else
                        blnAlready = True
                    End If
                Else
                    blnRight = False
                End If

            Next

            If blnRight = False Then
                XtraMessageBox.Show(Message("A135"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnAlready = True Then
                XtraMessageBox.Show(Message("A141"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The lock depends on how many documents are listed after the right and duplicate
            ' checks.
            If lbDocuments.Items.Count > 0 Then
                cbxDocuments.Properties.ReadOnly = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one document to the list with an icon chosen by extension and checkout state, then
    ''' records its folder id at the same index. The extension runs from the last ".", so
    ''' "Docs\report.pdf" gives ".pdf"; a name with no dot uses a fixed placeholder key. The
    ''' checkout checks use the id's last segment.
    ''' </summary>
    Private Sub AddDocs(ByVal Filename As String, ByVal folderId As String)
        Try
            Dim Extension As String
            If InStr(Filename, ".") > 0 Then
                Extension = Filename.Substring(Filename.LastIndexOf("."))
            Else
                Extension = "Dirgh"
            End If
            If IsCheckOut(folderId.Substring(folderId.LastIndexOf("\") + 1)) = True Then
                If IsCheckoutByMe(folderId.Substring(folderId.LastIndexOf("\") + 1)) = True Then
                    ' Icon variant 1 marks a file checked out by the current user and variant 2
                    ' one checked out by someone else.
                    lbDocuments.Items.Add(Filename, GetIconIDX(Extension, 1, False))
                Else
                    lbDocuments.Items.Add(Filename, GetIconIDX(Extension, 2, False))

                End If
            Else
                lbDocuments.Items.Add(Filename, GetIconIDX(Extension))
            End If

            ' Added after the list item, so if adding the item throws, neither list grows and the
            ' indices stay aligned.
            documents.Add(folderId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, removes each selected document from both lists. The indices are copied
    ''' first and removal runs from the last one back, so earlier indices stay valid in both lists.
    ''' The box is unlocked when the list becomes empty.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            If lbDocuments.SelectedItem Is Nothing Then
                Exit Sub
            End If
            If XtraMessageBox.Show(Me, Message("A139"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim i As Int16
                Dim intItem(lbDocuments.SelectedIndices.Count) As Int16

                For i = 0 To lbDocuments.SelectedIndices.Count - 1
                    intItem(i) = lbDocuments.SelectedIndices(i)
                Next
                For i = lbDocuments.SelectedIndices.Count - 1 To 0 Step -1
                    documents.RemoveAt(intItem(i))
                    lbDocuments.Items.Remove(lbDocuments.Items(intItem(i)))
                Next
                If lbDocuments.Items.Count = 0 Then
                    cbxDocuments.Properties.ReadOnly = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears every document without the confirmation that cmdRemove_Click asks for.
    ''' </summary>
    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            ' Both lists are cleared together to stay aligned; the box is unlocked so the empty
            ' group can be hidden again.
            lbDocuments.Items.Clear()

            documents.Clear()
            cbxDocuments.Properties.ReadOnly = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' FileOpen catches its own errors, so the default cursor is restored after it returns.
    ''' </summary>
    Private Sub lbDocuments_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDocuments.DoubleClick
        Try
            WaitCursor()
            FileOpen(False)
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks out the first selected document, since the local idx is always zero. When the
    ''' "ShowCheckoutForm" setting reads False, a checkout options dialog decides the parameters;
    ''' otherwise the stored "checkoutfileopen" setting is used. The file must exist, be writable or
    ''' version-writable, and not already be checked out.
    ''' </summary>
    Private Sub miCheckOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckOut.ItemClick
        Dim idx As Int16
        Try
            Dim clscheckin_checkout As New clsCheckInCheckout(False)
            If Not CBool(getXml("ShowCheckoutForm")) Then
                Using frm As New frmCheckOut
                frm.blnSubFld = False
                frm.blnFileCheckout = True
                frm.rbtnOpen.Enabled = True
                frm.ChkSubFolders.Checked = False
                frm.ChkSubFolders.Enabled = False
                ' blnClose is checked before and after the dialog; leaving through Exit Sub inside
                ' Using still disposes the dialog.
                If frm.blnClose Then
                    Exit Sub
                End If
                frm.ShowDialog()
                If frm.blnClose = True Then
                    Exit Sub
                End If

                If frm.rbtnOpen.SelectedIndex = 0 Then
                    clscheckin_checkout.SetCheckoutParameter(frm.blnOpenFile, frm.blnSubFld, False)
                Else
                    clscheckin_checkout.SetCheckoutParameter(frm.blnOpenFile, frm.blnSubFld, True)
                End If
                End Using
            Else
                clscheckin_checkout.SetCheckoutParameter(CBool(getXml("checkoutfileopen")), False, False)
            End If

            ' The single-row table carries the resolved id as both ID and LINKTO, with the display
            ' name, to the checkout call.
            Dim dt As New DataTable
            dt.Columns.Add(New DataColumn("ID"))
            dt.Columns.Add(New DataColumn("NAME"))
            dt.Columns.Add(New DataColumn("LINKTO"))
            Dim dr As DataRow
            Dim path As String = documents.Item(lbDocuments.SelectedIndices(idx)).ToString.Substring(documents.Item(lbDocuments.SelectedIndices(idx)).ToString.LastIndexOf("\") + 1)
            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                path = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(path, "'", "''") & "'", False)
            End If
            If IsFileFolderExist(path) = True Then
                If FileFolderRight(path, MainModule.RIGHT.FWRITE, Nothing) = True OrElse FileFolderRight(path, MainModule.RIGHT.FWRITEVERSION, Nothing) = True Then
                    If IsCheckOut(path) = False Then
                        dr = dt.NewRow
                        dr("ID") = path
                        dr("NAME") = lbDocuments.SelectedItem
                        dr("LINKTO") = path
                        If clscheckin_checkout.Checkout(dr) = True Then
                            ' A successful checkout switches the icon to the checked-out-by-me
                            ' variant without reloading the list.
                            lbDocuments.SelectedItem.ImageIndex = GetIconIDX(IO.Path.GetExtension(lbDocuments.SelectedItem.ToString), 1, False)
                        End If
                    Else
                        XtraMessageBox.Show(Message("A137"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' On a right click over an item, selects that item and shows the popup with menu items fitting
    ''' its checkout state; a click on empty space does nothing. The state comes from the single
    ''' path of the selected index, and since at least one item is selected, exactly one of Check
    ''' Out, Check In and Request Check In is visible.
    ''' </summary>
    Private Sub lbDocuments_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDocuments.MouseUp
        Dim daColFolder As New Boolean
        Dim daColCheckoutbyme As New Boolean
        Dim daColCheckoutbyother As Boolean
        Try
            If e.Button = MouseButtons.Right Then
                HitPoint.X = e.X
                HitPoint.Y = e.Y
                Dim path As String
                If lbDocuments.IndexFromPoint(HitPoint) >= 0 Then
                    lbDocuments.SetSelected(lbDocuments.IndexFromPoint(HitPoint), True)
                Else
                    Exit Sub
                End If
                Dim collection As DevExpress.XtraEditors.BaseListBoxControl.SelectedIndexCollection = lbDocuments.SelectedIndices
                path = documents.Item(lbDocuments.SelectedIndex).ToString.Substring(documents.Item(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
                ' Shortcuts are resolved to their target id so the checkout state of the target
                ' decides the menu.
                If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                    path = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(path, "'", "''") & "'", False)
                End If

                For i = 0 To collection.Count - 1
                    If IsCheckOut(path) = True Then
                        If IsCheckoutByMe(path) Then
                            daColCheckoutbyme = True
                        Else
                            daColCheckoutbyother = True
                        End If
                    Else
                        daColFolder = True
                    End If
                Next


                If daColFolder Then
                    miCheckOut.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    miCheckOut.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
                If daColCheckoutbyme Then
                    miCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    miCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
                If daColCheckoutbyother Then
                    miRequestCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    miRequestCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If

                If e.Button = Windows.Forms.MouseButtons.Right Then
                    popupDocuments.ShowPopup(MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same action as double-clicking a document.
    ''' </summary>
    Private Sub miOpen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpen.ItemClick
        Try
            WaitCursor()
            FileOpen(False)
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Checks in the selected document after the check-in dialog, owned by the main form, returns
    ''' anything other than Cancel. The Finally block disposes the dialog even when the method
    ''' leaves early.
    ''' </summary>
    Private Sub miCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckIn.ItemClick
        Dim frmCheckin As frmCheckin_new
        Try
            Dim clscheckin_checkout As New clsCheckInCheckout(True)
            frmCheckin = New frmCheckin_new
            frmCheckin.ChkSubFolders.Checked = False
            frmCheckin.ChkSubFolders.Enabled = False
            frmCheckin.blnTaskin = True
            If frmCheckin.ShowDialog(objMain) = DialogResult.Cancel Then
                Exit Sub
            End If

            ' The create-version choice comes from the global blnCreateVersion, not from the
            ' dialog.
            clscheckin_checkout.SetCheckinParameter(blnCreateVersion, frmCheckin.blnChekinDel, frmCheckin.blnCheckout, False)
            Dim dt As New DataTable
            Dim dr As DataRow
            dt.Columns.Add(New DataColumn("ID"))
            dt.Columns.Add(New DataColumn("NAME"))
            dt.Columns.Add(New DataColumn("SIZE"))
            dt.Columns.Add(New DataColumn("LINKTO"))
            Dim path As String = documents.Item(lbDocuments.SelectedIndex).ToString.Substring(documents.Item(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                path = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(path, "'", "''") & "'", False)
            End If
            If IsFileFolderExist(path) = True Then
                If FileFolderRight(path, MainModule.RIGHT.FWRITE, Nothing) OrElse FileFolderRight(path, MainModule.RIGHT.FWRITEVERSION, Nothing) Then
                    ' Write or version rights admit the file, but with only version rights the
                    ' check-in goes ahead only when a version is being created; otherwise it warns
                    ' and stops.
                    If FileFolderRight(path, MainModule.RIGHT.FWRITE, Nothing) = False And Not blnCreateVersion Then
                        XtraMessageBox.Show(Message("A49"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    Dim strpath As String
                    strpath = GetPath(path, "N")
                    dr = dt.NewRow
                    dr("ID") = path
                    dr("NAME") = lbDocuments.SelectedItem
                    ' The file size is read from the container row for the same id and passed with
                    ' the row.
                    dr("SIZE") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(path, "'", "''") & "'", False)
                    dr("LINKTO") = path
                    If clscheckin_checkout.CheckIn(dr, False, -1) Then
                        ' The icon shows checked-out-by-me if the dialog kept the file checked out
                        ' and the plain icon otherwise.
                        If frmCheckin.chkCheckout.Checked = True Then
                            lbDocuments.SelectedItem.ImageIndex = GetIconIDX(IO.Path.GetExtension(lbDocuments.SelectedItem.ToString), 1, False)
                        Else
                            lbDocuments.SelectedItem.ImageIndex = GetIconIDX(IO.Path.GetExtension(lbDocuments.SelectedItem.ToString), 0, False)
                        End If

                        If blnCreateVersion Then
                            ' When a version was created, the directory of the id part of GetPath
                            ' is passed to EditHashTable.
                            Dim s As String() = GetPath(path, "N").Split(">")
                            EditHashTable(IO.Path.GetDirectoryName(s(0)), True)
                        End If
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            If Not frmCheckin Is Nothing Then
                frmCheckin.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens a non-modal request form for the first selected document, addressed to the user who
    ''' has it checked out. The file id is the last segment of the stored path, and the name passed
    ''' on is the display text, "\" and the id, so "a.doc" with id "40" gives "a.doc\40".
    ''' </summary>
    Private Sub miRequestCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miRequestCheckIn.ItemClick
        Dim idx As Int16
        Try
            Dim collection As DevExpress.XtraEditors.BaseListBoxControl.SelectedIndexCollection = lbDocuments.SelectedIndices

            '---------------------------------------------------------------------------------------------
            '-Pick from fileid, the checkedoutby for the file which is checkedout.

            '---------------------------------------------------------------------------------------------
            Dim alParam As New ArrayList
            Dim alValue As New ArrayList
            alParam.Add("fileid")
            Dim path As String = documents.Item(lbDocuments.SelectedIndices(idx)).ToString.Substring(documents.Item(lbDocuments.SelectedIndices(idx)).ToString.LastIndexOf("\") + 1)
            If IsFileFolderExist(path) = True Then
                Dim strFileName As String = lbDocuments.Items.Item(collection(idx)).ToString & "" & "\" & "" & documents.Item(collection(idx)).ToString.Substring(documents.Item(collection(idx)).ToString.LastIndexOf("\") + 1)
                alValue.Clear()
                alValue.Add(documents.Item(collection(idx)).ToString.Substring(documents.Item(collection(idx)).ToString.LastIndexOf("\") + 1))
                ' The inner Finally closes the reader even if the row is missing and the Item
                ' access throws.
                Dim fbrdr As FbDataReader = objDB.storeProcedureReader("checked_out_by", alParam, alValue)
                Try
                    fbrdr.Read()
                    Dim strCheckedOutBy As String = fbrdr.Item("checkedoutby")
                    Dim frmReqCheckin As New frmRequestCheckIn(strFileName, strCheckedOutBy)
                    frmReqCheckin.Show()
                Finally
                    fbrdr.Close()
                End Try

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the picker's folder event to NewCabinetFolder with False as the third argument.
    ''' </summary>
    Private Sub objOpenVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objOpenVault.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected document and returns no value. A file checked out by the current user
    ''' opens from the local checkout folder. Any other file is downloaded over mySocket and then
    ''' shown in the built-in preview when useDVPDFView is set, or opened from the download folder
    ''' otherwise. The file must exist and be readable, and shortcuts resolve to their target first.
    ''' </summary>
    Private Function FileOpen(Optional ByVal blnOpenwith As Boolean = False)
        Dim strId As String
        Dim arrPath(1) As String
        Dim str As String
        Dim data() As Byte
        Dim frm As frmPreviewPdf
        Try
            If lbDocuments.SelectedIndex < 0 Then
                Exit Function
            End If
            strId = documents.Item(lbDocuments.SelectedIndex).ToString.Substring(documents.Item(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                strId = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strId, "'", "''") & "'", False)
            End If
            If IsFileFolderExist(strId) Then
                If FileFolderRight(strId, MainModule.RIGHT.FREAD, Nothing) Then
                    ' GetPath's result splits at ">" into the id path at index 0 and the name path
                    ' at index 1.
                    arrPath = GetPath(strId, "N").Split(">")

                    If IsCheckoutByMe(strId) Then
                        clsFile.FileOpen(strCheckoutFilePath.ToString & "\" & arrPath(1).ToString, blnOpenwith, False, "")
                    Else
                        ' The physical source path is the id path plus the name's extension, so
                        ' "\5\40" with "Docs\r.pdf" gives "\5\40.pdf".
                        str = arrPath(0) & IO.Path.GetExtension(arrPath(1))
                        mySocket.SendMessage(mySocket.clientsocket, "DOW5" & str.ToString & ">")
                        mySocket.strSourcePhysicalPath = str.ToString
                        mySocket.strFileNamePath = arrPath(1).ToString
                        mySocket.DownloadFile(False, False)
                        ' Any error in the preview step falls back to opening the downloaded copy
                        ' directly.
                        Try
                            data = objDB.cmdExecuteScalar("Select Thumbnail from container where fileid ='" & Replace(strId, "'", "''") & "'", False)

                            If useDVPDFView Then
                                frm = New frmPreviewPdf(arrPath(1).ToString, 0, True)
                                frm.ShowDialog()
                                frm.Dispose()
                            Else
                                clsFile.FileOpen(strDownloadPath.ToString & "\" & arrPath(1).ToString, blnOpenwith, True, "")
                            End If
                        Catch ex As Exception
                            clsFile.FileOpen(strDownloadPath.ToString & "\" & arrPath(1).ToString, blnOpenwith, True, "")
                        End Try

                        ' Records the open event under the physical name without extension, "40"
                        ' in the example above.
                        Dim opn As String = IO.Path.GetFileNameWithoutExtension(str)
                        AddEvent(opn, 15, False)
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shows the full text of the item under the pointer as the tooltip, which helps with names
    ''' wider than the list; off any item the tooltip is cleared.
    ''' </summary>
    Private Sub lbDocuments_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDocuments.MouseMove
        Try
            HitPoint.X = e.X
            HitPoint.Y = e.Y
            If lbDocuments.IndexFromPoint(HitPoint) >= 0 Then
                lbDocuments.ToolTip = CType(lbDocuments.Items.Item(lbDocuments.IndexFromPoint(HitPoint)), DevExpress.XtraEditors.Controls.ListBoxItem).ToString
            Else
                lbDocuments.ToolTip = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The flag is raised only after Load finishes and is never lowered again in this form.
    ''' </summary>
    Private Sub dtpDueDate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDueDate.EditValueChanged
        Try
            If Not blnFormLoad Then
                blnDueDateChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Date and time edits share one reminder flag, raised only after Load finishes.
    ''' </summary>
    Private Sub dtpReminderDate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpReminderDate.EditValueChanged
        Try
            If Not blnFormLoad Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dtpReminderTime_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpReminderTime.EditValueChanged
        Try
            If Not blnFormLoad Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the task data once for each grid control found directly on the main form's
    ''' selected tab page; a page without a grid gets no refresh, and a page with two grids
    ''' refreshes twice.
    ''' </summary>
    Private Sub refreshDataSource()
        Try
            Dim objTask As clsTaskManipulation
            Dim cntrl As Control
            For Each cntrl In objMain.tcMain.SelectedTabPage.Controls
                If TypeOf cntrl Is DevExpress.XtraGrid.GridControl Then
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    objTask.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
