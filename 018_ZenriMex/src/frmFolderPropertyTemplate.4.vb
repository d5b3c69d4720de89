' Manages the template maintenance form: the tab strip, the buttons that select a template group,
' and the file and email template grids. Changing the tab page highlights the matching selector
' button. Entering a selector button forwards to its Click handler, and double-clicking a grid
' forwards to the matching edit handler. The add, edit and delete handlers open a modal editor or
' run a delete, then reload the grid; after a file-template edit, the shared LastUpdatedID
' refocuses the changed row and is cleared. Most handlers catch exceptions, write them to the log,
' and show them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon
Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' All six selector buttons are reset to UltraFlat first, so exactly one is highlighted
    ''' afterwards. The page Tag then picks the button to set to Office2003; for example, a page
    ''' tagged "FL" highlights btnFileTemplate. A Tag that matches no case leaves every button flat,
    ''' and a page without a Tag throws on ToString, which is logged here.
    ''' </summary>
    Private Sub tbTemplate_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tbTemplate.SelectedPageChanged
        Try
            cmdFolderTemplate.BorderStyle = BorderStyles.UltraFlat
            cmdProfileTemplate.BorderStyle = BorderStyles.UltraFlat
            cmdSecurityTemplate.BorderStyle = BorderStyles.UltraFlat
            cmdAuditTemplate.BorderStyle = BorderStyles.UltraFlat
            btnFileTemplate.BorderStyle = BorderStyles.UltraFlat
            cmdEmailtemplate.BorderStyle = BorderStyles.UltraFlat
            Select Case e.Page.Tag.ToString()
                Case "F"
                    cmdFolderTemplate.BorderStyle = BorderStyles.Office2003
                Case "FL"
                    btnFileTemplate.BorderStyle = BorderStyles.Office2003
                Case "P"
                    cmdProfileTemplate.BorderStyle = BorderStyles.Office2003
                Case "S"
                    cmdSecurityTemplate.BorderStyle = BorderStyles.Office2003
                Case "A"
                    cmdAuditTemplate.BorderStyle = BorderStyles.Office2003
                Case "E"
                    cmdEmailtemplate.BorderStyle = BorderStyles.Office2003
            End Select


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Giving a selector button focus, for example by tabbing to it, runs the same code as clicking
    ''' it.
    ''' </summary>
    Private Sub cmdFolderTemplate_Enter(sender As Object, e As EventArgs) Handles cmdFolderTemplate.Enter
        cmdFolderTemplate_Click(sender, e)
    End Sub
    Private Sub cmdProfileTemplate_Enter(sender As Object, e As EventArgs) Handles cmdProfileTemplate.Enter
        cmdProfileTemplate_Click(sender, e)
    End Sub
    Private Sub cmdSecurityTemplate_Enter(sender As Object, e As EventArgs) Handles cmdSecurityTemplate.Enter
        cmdSecurityTemplate_Click(sender, e)
    End Sub
    Private Sub cmdAuditTemplate_Enter(sender As Object, e As EventArgs) Handles cmdAuditTemplate.Enter
        cmdAuditTemplate_Click(sender, e)
    End Sub
    Private Sub btnFileTemplate_Enter(sender As Object, e As EventArgs) Handles btnFileTemplate.Enter
        btnFileTemplate_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Each grid double-click calls its edit handler with Nothing for both sender and e, so those
    ''' handlers must not read their arguments. cmdEditFileTemplate_Click below does not read them.
    ''' </summary>
    Private Sub gdFolderTemplate_DoubleClick(sender As Object, e As EventArgs) Handles gdFolderTemplate.DoubleClick
        Try
            cmdEditFolderTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub GrdProfileTemplate_DoubleClick(sender As Object, e As EventArgs) Handles GrdProfileTemplate.DoubleClick
        Try
            cmdEditProfTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub grdAuditTemplate_DoubleClick(sender As Object, e As EventArgs) Handles grdAuditTemplate.DoubleClick
        Try
            cmdEditAuditTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub grdSecruityTemplate_DoubleClick(sender As Object, e As EventArgs) Handles grdSecruityTemplate.DoubleClick
        Try
            cmdEditSecTemp_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub grdFileTemplate_DoubleClick(sender As Object, e As EventArgs) Handles grdFileTemplate.DoubleClick
        Try
            cmdEditFileTemplate_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Passing False with a Nothing ID opens the editor for a new template; the edit handler passes
    ''' True with the focused TEMPLATEID instead.
    ''' </summary>
    Private Sub cmdNewFileTemplate_Click(sender As Object, e As EventArgs) Handles cmdNewFileTemplate.Click
        Try
            Dim frmedittemp As New frmEditFileTemplate(False, Nothing)
            If frmedittemp.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The file grid is only reloaded when the dialog returns OK, so cancelling leaves
                ' the grid and its focus unchanged.
                FillOtherTemplate(OtherTemplate.File)

                ' A non-empty LastUpdatedID refocuses the row with that TEMPLATEID after the
                ' reload. It is then cleared so a later refresh does not jump back to the same
                ' row.
                If LastUpdatedID <> "" Then
                    Me.grvFileTemplate.FocusedRowHandle = Me.grvFileTemplate.LocateByValue("TEMPLATEID", LastUpdatedID)
                    LastUpdatedID = ""
                End If
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' explicitly.
            frmedittemp.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdEditFileTemplate_Click(sender As Object, e As EventArgs) Handles cmdEditFileTemplate.Click
        Try
            ' The guard only checks that some row is selected. The values passed to CanEdit,
            ' ALLOWEDIT and OWNERID, are read from the focused row, so the editor opens only if
            ' CanEdit approves that row.
            If Me.grvFileTemplate.SelectedRowsCount > 0 Then
                If CanEdit(Me.grvFileTemplate.GetRowCellValue(Me.grvFileTemplate.FocusedRowHandle, Me.grvFileTemplate.Columns.Item("ALLOWEDIT")).ToString(), Me.grvFileTemplate.GetRowCellValue(Me.grvFileTemplate.FocusedRowHandle, Me.grvFileTemplate.Columns.Item("OWNERID")).ToString()) Then
                    Dim frmedittemp As New frmEditFileTemplate(True, CStr(Me.grvFileTemplate.GetRowCellValue(Me.grvFileTemplate.FocusedRowHandle, "TEMPLATEID")))
                    If frmedittemp.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        FillOtherTemplate(OtherTemplate.File)
                        If LastUpdatedID <> "" Then
                            Me.grvFileTemplate.FocusedRowHandle = Me.grvFileTemplate.LocateByValue("TEMPLATEID", LastUpdatedID)
                            LastUpdatedID = ""
                        End If
                    End If
                    frmedittemp.Dispose()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdDeleteFileTemlate_Click(sender As Object, e As EventArgs) Handles cmdDeleteFileTemlate.Click
        Try
            If Me.grvFileTemplate.SelectedRowsCount > 0 Then
                If CanEdit(Me.grvFileTemplate.GetRowCellValue(Me.grvFileTemplate.FocusedRowHandle, Me.grvFileTemplate.Columns.Item("ALLOWEDIT")).ToString(), Me.grvFileTemplate.GetRowCellValue(Me.grvFileTemplate.FocusedRowHandle, Me.grvFileTemplate.Columns.Item("OWNERID")).ToString) Then
                    ' Nothing is deleted unless the user answers Yes. The prompt is built from the
                    ' A14 message text followed by the file-template resource name.
                    If XtraMessageBox.Show(Message("A14") + " " + My.Resources.File_Template + "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' arrParam and arrValue are shared fields that pair names with values by
                        ' position. They are rebuilt here and cleared after the call, so no
                        ' parameter from one call carries over to the next.
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("TEMPLATEOBJID")
                        arrValue.Add(Me.grvFileTemplate.GetRowCellValue(Me.grvFileTemplate.FocusedRowHandle, Me.grvFileTemplate.Columns.Item("TEMPLATEID")))
                        objDB.storeProcedureNonQuery("DELETEFILETEMPLATE", arrParam, arrValue)
                        arrParam.Clear()
                        arrValue.Clear()
                        ' Instead of reloading from the database, the deleted row is removed from
                        ' the grid directly, which keeps the current list and scroll position.
                        Me.grvFileTemplate.DeleteRow(Me.grvFileTemplate.FocusedRowHandle)

                        XtraMessageBox.Show(My.Resources.File + " " + Message("A222"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads every email template except one fixed ID and binds the result to the email grid. Every
    ''' column except NAME (position 0) and SUBJECT (position 1) is hidden, and both visible columns
    ''' get their captions from resources. Columns are found by name, so the query must return each
    ''' of these names, or the lookup fails and the error is logged.
    ''' </summary>
    Private Sub FillEmailTemplates()
        Try
            Dim dtEmailTemp As DataTable
            ' TO is a reserved word in SQL, so that column name is bracketed.
            dtEmailTemp = objDB.cmdDataTable("SELECT FROMEMAIL,[TO],BCC,SUBJECT,FULLNAME,EMAIL,VISIBILITY,MESSAGE,ID,CATEGORYID,NAME FROM  ET_EMAILTEMPLATE_MASTER WHERE ID<>'EM00000011'")

            Me.gdEmailTempl.DataSource = dtEmailTemp

            Me.gvEmailTempl.Columns("FROMEMAIL").Visible = False
            Me.gvEmailTempl.Columns("TO").Visible = False
            Me.gvEmailTempl.Columns("BCC").Visible = False
            Me.gvEmailTempl.Columns("SUBJECT").VisibleIndex = 1

            Me.gvEmailTempl.Columns("FULLNAME").Visible = False
            Me.gvEmailTempl.Columns("EMAIL").Visible = False
            Me.gvEmailTempl.Columns("VISIBILITY").Visible = False
            Me.gvEmailTempl.Columns("MESSAGE").Visible = False
            Me.gvEmailTempl.Columns("ID").Visible = False
            Me.gvEmailTempl.Columns("CATEGORYID").Visible = False
            Me.gvEmailTempl.Columns("NAME").VisibleIndex = 0
            Me.gvEmailTempl.Columns("NAME").Caption = My.Resources.Cap_Name
            Me.gvEmailTempl.Columns("NAME").Width = 50
            Me.gvEmailTempl.Columns("SUBJECT").Caption = My.Resources.Prop_Subject
            ' The form's own grid is filled before objMain is told to show email templates.
            objMain.ShowEmailTemplates()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdEmailtemplate_Click(sender As Object, e As EventArgs) Handles cmdEmailtemplate.Click
        Try

            FillEmailTemplates()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This handler works differently from the other selector buttons' Enter handlers. Instead of
    ''' forwarding to Click, it loads the email group through FillOtherTemplate and records Email in
    ''' CurSelection, so entering and clicking this button load the data by different paths. It has
    ''' no Try block, so an exception here reaches the caller.
    ''' </summary>
    Private Sub cmdEmailtemplate_Enter(sender As Object, e As EventArgs) Handles cmdEmailtemplate.Enter
        FillOtherTemplate(OtherTemplate.Email)
        CurSelection = OtherTemplate.Email
    End Sub
    Private Sub btnnew_Click(sender As Object, e As EventArgs) Handles btnnew.Click
        Try
            ' The "NEW" mode with an empty ID asks the email editor for a blank template. The list
            ' is reloaded only when the dialog returns OK.
            Dim frmtemp As New frmEmailTemplate("NEW", "")
            If frmtemp.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                FillEmailTemplates()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' A negative FocusedRowHandle means there is no data row, such as an empty grid or a
            ' group row, so the handler does nothing.
            If Me.gvEmailTempl.FocusedRowHandle >= 0 Then
                If XtraMessageBox.Show(Message("A440"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' The business object is disposed in Finally even when the delete throws. In
                    ' that case the exception goes to the outer Catch and the list is not
                    ' reloaded.
                    Dim objET As New MelranexBL.EMAILTEMPLATES
                    Try
                        objET.DeleteEmailTemplate(Me.gvEmailTempl.GetFocusedRowCellValue("ID").ToString())
                    Finally
                        objET.Dispose()
                    End Try
                    FillEmailTemplates()
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Try
            If Me.gvEmailTempl.FocusedRowHandle >= 0 Then
                ' "EDIT" mode with the focused row's ID opens the existing template, and the list
                ' is reloaded only after OK.
                Dim frmtemp As New frmEmailTemplate("EDIT", Me.gvEmailTempl.GetFocusedRowCellValue("ID").ToString())
                If frmtemp.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FillEmailTemplates()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking the email view behaves the same as pressing Edit, including the guard
    ''' against a negative row handle.
    ''' </summary>
    Private Sub gvEmailTempl_DoubleClick(sender As Object, e As EventArgs) Handles gvEmailTempl.DoubleClick
        Try
            btnEdit_Click(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Identifies the template groups passed to FillOtherTemplate and stored in CurSelection. The
    ''' explicit values 0 to 5 keep each member's integer value fixed if members are reordered.
    ''' </summary>
    Public Enum OtherTemplate As Integer
        Folder = 0
        Profile = 1
        Security = 2
        Audit = 3
        File = 4
        Email = 5
    End Enum
End Class
