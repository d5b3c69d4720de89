' A dialog that files a task record for the user holding a document, using the document path and
' holder passed to the constructor. Load fills the labels and sets default due date and priority.
' The submit handler checks the due date and title, builds matching name and value lists, and
' sends them to the TASKMANIPULATION procedure. blnFormLoad and blnDueDateChanged together ensure
' only due-date edits made by the user trigger the past-date check.
Imports DVCommon

Public Class frmRequestCheckIn
    ''' <summary>
    ''' Expected to contain "&gt;": text before the last "&gt;" is displayed, text after it is sent
    ''' as FILEID.
    ''' </summary>
    Dim strDocumentPath As String
    ''' <summary>
    ''' A value like "DOM\U7" shows "DOM" in the header and sends "U7" as MEMBERID.
    ''' </summary>
    Dim strCheckedOutUser As String
    Dim blnDueDateChanged As Boolean
    Dim blnFormLoad As Boolean
    Public Sub New(ByVal DocumentPath As String, ByVal CheckOutUser As String)
        strDocumentPath = DocumentPath
        strCheckedOutUser = CheckOutUser
        InitializeComponent()
    End Sub

    Private Sub frmRequestCheckIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            Me.Text = strDVTitleClient & " - " & Me.Text
            ' The header shows the text before the last backslash of the checked-out user; a user
            ' string with no backslash is shown whole.
            If Me.strCheckedOutUser.LastIndexOf("\") < 0 Then
                Me.lblHeader.Text = Me.lblHeader.Text & "<B> " & Me.strCheckedOutUser & "</B>"
            Else
                Me.lblHeader.Text = Me.lblHeader.Text & "<B> " & Me.strCheckedOutUser.Substring(0, Me.strCheckedOutUser.LastIndexOf("\")) & "</B>"
            End If
            Me.lblDocument.Text = Me.strDocumentPath.Substring(0, Me.strDocumentPath.LastIndexOf(">"))
            ' Raised while defaults are set so EditValueChanged does not count them as a user
            ' edit.
            blnFormLoad = True
            Me.dtpDueDate.EditValue = Now()
            Me.rbtnPriority.SelectedIndex = 1
            blnFormLoad = False
            Me.txtTaskTitle.Select(0, 0)
        Catch ex As Exception
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRequestCheckIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequestCheckIn.Click
        ' Runs only after a user edit and outside the Try; the default of Now is never before
        ' Today, so an untouched date always passes.
        If blnDueDateChanged AndAlso (Me.dtpDueDate.EditValue < Today And Me.dtpDueDate.EditValue <> Nothing) Then
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A28"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtpDueDate.Focus()
            Exit Sub
        End If
        Try

            If Me.txtTaskTitle.Text.Trim.Length = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A151"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtTaskTitle.Focus()
                Exit Sub
            End If

            ' The two lists are parallel, so the name at each index pairs with the value at the
            ' same index; adding or reordering one requires the same change in the other.
            Dim strColName As New ArrayList
            Dim dbColValues As New ArrayList
            strColName.Add("COMMAND")
            strColName.Add("TASKTYPE")
            strColName.Add("TASKID")
            strColName.Add("TASKTITLE")
            strColName.Add("DUEDATE")
            strColName.Add("PRIORITY")
            strColName.Add("REMINDERDATE")
            strColName.Add("REMINDERTIME")
            strColName.Add("RECURRENCE")
            strColName.Add("OWNERID")
            strColName.Add("MEMBERID")
            strColName.Add("FILEID")
            strColName.Add("STATUS")
            strColName.Add("CREATIONDATE")

            dbColValues.Add("INSERT")
            dbColValues.Add("TASK OUT")
            dbColValues.Add("")
            dbColValues.Add(Me.txtTaskTitle.Text)
            Dim dtDueDate As Date
            ' FormatDateTime yields a short-date string that converts back to a Date, dropping the
            ' time of day.
            dtDueDate = FormatDateTime(Me.dtpDueDate.EditValue, DateFormat.ShortDate)
            dtDueDate.ToString("MM/dd/yyyy")
            dbColValues.Add(dtDueDate)
            ' Index 0 sends "H" and any other index sends "N"; the load default of 1 gives "N".
            dbColValues.Add(IIf(Me.rbtnPriority.SelectedIndex = 0, "H", "N"))
            dbColValues.Add(DBNull.Value)
            dbColValues.Add(DBNull.Value)
            dbColValues.Add(DBNull.Value)
            dbColValues.Add(strUserId)
            ' With no backslash, LastIndexOf gives -1, so the substring starts at 0 and the whole
            ' user string is sent.
            dbColValues.Add(Me.strCheckedOutUser.Substring(Me.strCheckedOutUser.LastIndexOf("\") + 1))
            dbColValues.Add(Me.strDocumentPath.Substring(Me.strDocumentPath.LastIndexOf(">") + 1))
            dbColValues.Add("C")
            dbColValues.Add(DBNull.Value)
            ' The form closes only after the procedure returns; on an exception it stays open and
            ' the error is logged.
            objDB.storeProcedureNonQuery("TASKMANIPULATION", strColName, dbColValues)
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dtpDueDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDueDate.EditValueChanged
        Try
            ' Edits made during load are ignored here, so blnDueDateChanged stays False until the
            ' user picks a date.
            If Not blnFormLoad Then
                blnDueDateChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
