Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DVCommon

''' <summary>
''' Dv 5.7.1: Created new form frmNotes to view and edit notes.
''' </summary>
''' <remarks></remarks>
Public Class frmTaskNotes
    Inherits DevExpress.XtraEditors.XtraForm
    Dim strTaskId As String
    Dim chUserType As String
    Dim strUserOROwner As String
    Dim blnNewTaskFlag As Boolean
    Dim dtNotes As New DataTable
    Dim strOwner As String
    Dim strMember As String

    Dim flip As Boolean = True
    Dim chStatus As Char
    Dim f As New Font(Me.Appearance.Font, FontStyle.Bold)
    Public blnNewNotes As Boolean = False
    Dim sf As New StringFormat
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' usertype "M" or "O" selects who is notified on send and which note flag is checked on close;
    ''' status controls whether posting is allowed.
    ''' </summary>
    Public Sub New(ByVal taskid As String, ByVal usertype As Char, ByVal userORownerName As String, status As Char, Optional ByVal newTaskFlag As Boolean = False)
        strTaskId = taskid
        chUserType = usertype
        ' Owner/Member name shud be shown in the title bar of notes window
        strUserOROwner = userORownerName
        blnNewTaskFlag = newTaskFlag
        'Close button color change issue in windows10 
        chStatus = status
        InitializeComponent()
    End Sub

#Region "Events"
    Private Sub frmTaskNotes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call LoadApplicationIcon(CType(Me, Form))
            'To hide the spell check mender when spell check entry is off
            If blnIsSpellCheckEnabled = True Then
                Call setSpellCheckProperties(SpellChecker1)
            Else
                ' With spell checking off, the checker is detached from the form and its context
                ' menu is hidden on the note box.
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                Me.SpellChecker1.SetShowSpellCheckMenu(txtNote, False)
            End If
            Me.Text = strDVTitleClient & " - " & Me.Text
            'Owner: User doesn't have permission to post any content
            If chStatus <> "C" Then
                Me.txtNote.Enabled = False
            End If
            FillNotesEvents()
            'Notes: Need to focus on type message area while opening notes window
            Me.txtNote.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs whether loading succeeded or failed.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
#End Region
#Region "Private Methods/Functions"
    Private Sub FillNotesEvents()
        Try
            Dim dt As New DataTable
            'ARRANGE THE PARAMETER VALUES
            arrParam = New ArrayList
            'ARRANGE THE VALUES
            arrValue = New ArrayList
            'ADD PARAMETERS AND VALUES
            arrParam.Add("TASKID")
            arrValue.Add(strTaskId)
            arrParam.Add("ALL")
            arrValue.Add(0)
            'GET NOTE RECORDS
            objDB.storeProcedureDataTable("GETTASKNOTES", dt, arrParam, arrValue, Nothing)
            'BIND DATASOURCE TO NOTES GRID
            gdNotes.DataSource = dt
            ' PopulateColumns rebuilds the columns from the new table on every refill, so the
            ' column settings below must be reapplied each time. If USERTYPE, NOTE or
            ' NOTETIMESTAMP is missing from the result, the lookups below throw and the error is
            ' only logged.
            gvNotes.PopulateColumns()
            'SHOW NOTE CONTENT AS PREVIEW TEXT
            gvNotes.OptionsView.ShowPreview = True
            gvNotes.PreviewFieldName = "NOTE"
            ' Hidden columns stay in the data source, so RowStyle can still read USERTYPE and NOTE
            ' still shows as the preview text.
            gvNotes.Columns("USERTYPE").VisibleIndex = -1
            gvNotes.Columns("NOTE").VisibleIndex = -1
            'SET PROPERTIES FOR DATE SO THAT IN SMALL SCREEN RESOLUTION, HOURS ARE HIDDEN OTHERWISE IT WILL OVERLAP PREVIEW TEXT
            gvNotes.Columns("NOTETIMESTAMP").Width = 130
            ' FixedWidth keeps the 130 pixel width when the grid is resized.
            gvNotes.Columns("NOTETIMESTAMP").OptionsColumn.FixedWidth = True
            gvNotes.Columns("NOTETIMESTAMP").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            ' "g" is the short date with short time in the current culture.
            gvNotes.Columns("NOTETIMESTAMP").DisplayFormat.FormatString = "g"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Try
            'Need to show an error message when the length of the notes exceeds 255 char 
            'if the text contain more than 255 char
            If txtNote.Text.Trim.Length > 255 Then
                ' The limit is passed as the format argument of message A11.
                XtraMessageBox.Show(String.Format(Message("A11"), 255), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNote.Focus()
                Exit Sub
            End If

            'ARRANGE THE PARAMETER VALUES
            arrParam = New ArrayList
            arrValue = New ArrayList
            'ADD PARAMETERS AND VALUES
            arrParam.Add("TASKID")
            arrParam.Add("NOTE")
            arrParam.Add("USERTYPE")
            arrParam.Add("USERID")

            arrValue.Add(strTaskId.Trim)
            arrValue.Add(txtNote.Text)
            arrValue.Add(chUserType)
            arrValue.Add(strUserId)

            'ADD NOTE RECORD
            objDB.storeProcedureNonQuery("ADDTASKNOTE", arrParam, arrValue)

            Dim strUseridOfOwnerORMember As String
            ' Apostrophes in the task id are doubled so the id stays inside the SQL string
            ' literal, e.g. O'B becomes O''B.
            Dim strTaskTitle As String = objDB.cmdExecuteScalar("SELECT TASKTITLE FROM TASKROUTING WHERE TASKID='" & strTaskId.Replace("'", "''") & "'", False)
            'Notification for user type member
            If chUserType = "M" Then
                ' A member's note notifies the task owner; any other user type notifies the task's
                ' member, read from USERID.
                strUseridOfOwnerORMember = objDB.cmdExecuteScalar("SELECT OWNERID FROM TASKROUTING WHERE TASKID='" & strTaskId.Replace("'", "''") & "'", False)
                CreateNotification(strTaskId, strUseridOfOwnerORMember, strTaskTitle, "", SYSTEMNOFICATIONTYPE.NEWNOTEOUT)
            Else
                'Notification for user type member
                strUseridOfOwnerORMember = objDB.cmdExecuteScalar("SELECT USERID FROM TASKROUTING WHERE TASKID='" & strTaskId.Replace("'", "''") & "'", False)
                CreateNotification(strTaskId, strUseridOfOwnerORMember, strTaskTitle, "", SYSTEMNOFICATIONTYPE.NEWNOTEIN)
            End If

            ' Public flag the caller can read after the dialog closes to learn that at least one
            ' note was added.
            blnNewNotes = True

            'REFILL LISTBOX TO SHOW LATEST NOTES
            FillNotesEvents()

            'REMOVE TEXTBOX CONTENT AFTER VALUE HAS BEEN WRITTEN IN DATABASE
            txtNote.Text = ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub refreshDataSource()
        Try
            ' A refresh runs once for every GridControl found on the selected tab page.
            For Each ctrls As Control In objMain.tcmain.SelectedTabPage.Controls
                If TypeOf (ctrls) Is GridControl Then
                    Dim clsMain As New clsTaskManipulation(Nothing, Nothing)
                    clsMain.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtNote_TextChanged(sender As Object, e As EventArgs) Handles txtNote.TextChanged
        Try
            'Send button should be disabled if there is no text in the message area
            If txtNote.Text.Trim.Length = 0 Then
                ' Whitespace-only text counts as empty, so Send stays disabled.
                cmdSend.Enabled = False
            Else
                cmdSend.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmTaskNotes_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' The task list is refreshed only when the focused task's note flag for this user type
            ' is DBNull; other user types skip this, but the timer tick and tree refresh below
            ' always run.
            If chUserType = "M" Then
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "USERNOTEFLAG") Is System.DBNull.Value Then
                    refreshDataSource()
                End If
            ElseIf chUserType = "O" Then
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") Is System.DBNull.Value Then
                    refreshDataSource()
                End If
            End If
            'refreshing the tree view and gridview to change the font to bold if there are notes not read by user or member
            objMain.tmrCheckForNewTasks_Tick(Me, New EventArgs)
            'Notes: Icon should appear when tasks has unread notes
            'refresh treeview to show note icon for member
            objMain.trvTask.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes a modal dialog, which raises Closing.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub
#End Region

    Private Sub gvNotes_RowStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvNotes.RowStyle
        Try

            ' Rows whose USERTYPE is not M, O or S keep the default colour.
            If gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "M" Then
                'For member notes
                e.Appearance.BackColor = System.Drawing.Color.LightGray
            ElseIf gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "O" Then
                'For owner notes
                e.Appearance.BackColor = System.Drawing.Color.LightBlue
            ElseIf gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "S" Then
                'For System notes
                e.Appearance.BackColor = System.Drawing.Color.LightYellow
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
