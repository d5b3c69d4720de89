' Drives part of a template editor form: a master checkbox that ticks or clears a set of action
' checkboxes, a duplicate-name check against TEMPLATEMASTER for profile, security and audit
' templates, and a profile grid whose rows carry an ADD mark and a DEFAULT mark stored as "1"/"0"
' strings. SetProfileTemplate drives the profile path. It calls CreateProfileTable to build
' dtProfile's columns and bind the grid, then ProfileData to fill rows from PROFILE and, in edit
' mode, overlay the template's saved choices from PROFILETEMPLATE. The grid's check editors then
' keep ADD and DEFAULT consistent as the user edits. The methods share dtProfile, strTemplateID,
' strTemplateType, blnfrmEditMode and the Tag of the name boxes, which holds the name loaded in
' edit mode.
Imports DevExpress.XtraRichEdit.Fields.Expression
Imports MelranexBL
Imports DVCommon

Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checking chkAll ticks every listed box, but five optional boxes only when they are visible.
    ''' Unchecking it clears every box, hidden ones included, but only if all the boxes in the test
    ''' below are currently checked; if any of them is already unchecked, the handler returns and
    ''' leaves the rest as they are.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Try
            If chkAll.Checked = True Then
                chkAdd.Checked = True
                chkChangedOwner.Checked = True
                chkCheckedin.Checked = True
                chkCheckedout.Checked = True
                chkCopy.Checked = True
                chkMove.Checked = True
                chkMoved2Trash.Checked = True
                chkPerDeleted.Checked = True
                chkProfile.Checked = True
                chkRename.Checked = True
                chkRestore.Checked = True
                chkRoute.Checked = True
                chkScanned.Checked = True
                chkSecurity.Checked = True
                chkVersion.Checked = True
                chkView.Checked = True
                ChkAudit.Checked = True
                chkExport.Checked = True
                chkOverWrite.Checked = True
                chkPrint.Checked = True
                chkNotes.Checked = True
                chkUndoCheckOut.Checked = True
                ' chkShare, chkWFInitiate, chkWFComplete, chkWFCancel and chkSharedSpace are each
                ' ticked only when shown, so a hidden option is never switched on through chkAll.
                If chkShare.Visible = True Then
                    chkShare.Checked = True
                End If
                chkAssignFlag.Checked = True
                If chkWFInitiate.Visible = True Then
                    chkWFInitiate.Checked = True
                End If
                If chkWFComplete.Visible = True Then
                    chkWFComplete.Checked = True
                End If
                If chkWFCancel.Visible = True Then
                    chkWFCancel.Checked = True
                End If
                If chkSharedSpace.Visible = True Then
                    chkSharedSpace.Checked = True
                End If
            Else
                ' The visibility of chkShare alone decides whether the share, workflow and
                ' shared-space boxes join the all-checked test; chkScanned is set and cleared here
                ' but is never part of either test.
                If chkShare.Visible = True Then
                    ' The Then branch is empty on purpose: an all-checked result falls through to
                    ' the clearing block, and any unchecked box takes the Else and exits. All
                    ' operands are evaluated because And does not short-circuit.
                    If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True And chkRoute.Checked = True And chkExport.Checked = True And chkOverWrite.Checked = True And chkPrint.Checked = True And chkNotes.Checked = True And chkUndoCheckOut.Checked = True And chkShare.Checked = True And chkAssignFlag.Checked = True And chkWFCancel.Checked = True And chkWFInitiate.Checked = True And chkWFComplete.Checked = True And chkSharedSpace.Checked = True Then
                    Else
                        Exit Sub
                    End If
                Else
                    If chkAdd.Checked = True And ChkAudit.Checked = True And chkCheckedin.Checked = True And chkCheckedout.Checked = True And chkCopy.Checked = True And chkMove.Checked = True And chkMoved2Trash.Checked = True And chkPerDeleted.Checked = True And chkProfile.Checked = True And chkRename.Checked = True And chkRestore.Checked = True And chkVersion.Checked = True And chkView.Checked = True And chkSecurity.Checked = True And chkChangedOwner.Checked = True And chkRoute.Checked = True And chkExport.Checked = True And chkOverWrite.Checked = True And chkPrint.Checked = True And chkNotes.Checked = True And chkUndoCheckOut.Checked = True And chkAssignFlag.Checked = True Then
                    Else
                        Exit Sub
                    End If
                End If

                ' Clearing covers the optional boxes regardless of visibility, so none stays
                ' ticked while hidden.
                chkAdd.Checked = False
                chkChangedOwner.Checked = False
                chkCheckedin.Checked = False
                chkCheckedout.Checked = False
                chkCopy.Checked = False
                chkMove.Checked = False
                chkMoved2Trash.Checked = False
                chkPerDeleted.Checked = False
                chkProfile.Checked = False
                chkRename.Checked = False
                chkRestore.Checked = False
                chkRoute.Checked = False
                chkScanned.Checked = False
                chkSecurity.Checked = False
                chkVersion.Checked = False
                chkView.Checked = False
                ChkAudit.Checked = False
                chkView.Enabled = True
                chkExport.Checked = False
                chkOverWrite.Checked = False
                chkPrint.Checked = False
                chkNotes.Checked = False
                chkUndoCheckOut.Checked = False
                chkShare.Checked = False
                chkAssignFlag.Checked = False
                chkWFInitiate.Checked = False
                chkWFComplete.Checked = False
                chkWFCancel.Checked = False
                chkSharedSpace.Checked = False
            End If
        Catch ex As Exception
            ' Every handler in this file handles errors the same way: the exception text goes to
            ' WriteLog and is shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when TEMPLATEMASTER holds another row with the same name and the type code for
    ''' strTemplateType (PF, SE or AT), excluding strTemplateID itself. In edit mode an unchanged
    ''' name leaves through Exit Select with no Return, so the function yields the Boolean default
    ''' False; an unknown template type or a caught exception also yields False.
    ''' </summary>
    Private Function DuplicateCheck() As Boolean
        Try
            Select Case strTemplateType
                Case "PROFILETEMPLATE"
                    If blnfrmEditMode = False Then
                        ' Single quotes are doubled so the name stays inside the N'' Unicode
                        ' literal, e.g. A'B becomes A''B. Only this new-profile branch upper-cases
                        ' the name with Cl_En before querying; the other branches send the text as
                        ' typed.
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPNAME = N'" & txtProfTemp.Text.ToUpper(Cl_En).Replace("'", "''") & "' AND TEMPTYPE='PF' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)) > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' The Tag holds the name as loaded (set in SetProfileTemplate). E.g.
                        ' loaded "Invoices" and typed " invoices " both become "INVOICES" here, so
                        ' no query runs and the result is False. A Tag of Nothing makes ToString
                        ' throw, which ends in the catch and also returns False.
                        If txtProfTemp.Text.Trim.ToUpper(Cl_En) = txtProfTemp.Tag.ToString.ToUpper(Cl_En) Then
                            Exit Select
                        End If
                        ' Excluding the template's own ID lets a renamed template avoid matching
                        ' its own existing row.
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPNAME = N'" & txtProfTemp.Text.Replace("'", "''") & "'  AND TEMPTYPE='PF'  AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)) > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    End If


                ' Same pattern as the profile case, for security templates with type code SE.
                Case "SECURITYTEMPLATE"
                    If blnfrmEditMode = False Then
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPNAME = N'" & txtSecurityTemplate.Text.Replace("'", "''") & "'  AND TEMPTYPE='SE' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)) > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        If txtSecurityTemplate.Text.Trim.ToUpper(Cl_En) = txtSecurityTemplate.Tag.ToString.ToUpper(Cl_En) Then
                            Exit Select
                        End If
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPNAME = N'" & txtSecurityTemplate.Text.Replace("'", "''") & "'  AND TEMPTYPE='SE' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)) > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    End If

                ' Same pattern again for audit templates with type code AT.
                Case "AUDITTEMPLATE"
                    If blnfrmEditMode = False Then
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPNAME = N'" & txtAuditTemplate.Text.Replace("'", "''") & "'  AND TEMPTYPE='AT' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)) > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        If txtAuditTemplate.Text.Trim.ToUpper(Cl_En) = txtAuditTemplate.Tag.ToString.ToUpper(Cl_En) Then
                            Exit Select
                        End If
                        If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPNAME = N'" & txtAuditTemplate.Text.Replace("'", "''") & "'  AND TEMPTYPE='AT' AND TEMPLATEID <> '" & Replace(strTemplateID, "'", "''") & "'", False)) > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    End If

            End Select

        Catch ex As Exception
            ' After logging, the function falls out of the Try and returns False, so a failed
            ' query reads as "no duplicate".
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps a stored cell value to a check state. "True", "Yes" and "1" show as checked, "False",
    ''' "No" and "0" as unchecked, and anything else as indeterminate, including DBNull, whose
    ''' ToString is an empty string.
    ''' </summary>
    Private Sub rpiChkReq_QueryCheckStateByValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryCheckStateByValueEventArgs) Handles rpiChkReq.QueryCheckStateByValue
        Dim objValue As String = e.Value.ToString()
        Select Case objValue
            Case "True", "Yes", "1"
                e.CheckState = CheckState.Checked
            Case "False", "No", "0"
                e.CheckState = CheckState.Unchecked
            Case Else
                e.CheckState = CheckState.Indeterminate
        End Select
        ' Marking the event handled makes the editor use this state instead of comparing against
        ' its own ValueChecked and ValueUnchecked settings.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Turns a clicked check state back into a value of the same type as the editor's current
    ''' EditValue. It also keeps two grid rules: at least one row stays added, and a default row
    ''' exists among the added rows. Only the String case writes ADD to the focused row before the
    ''' counting loops, so with Boolean or Int32 values the count still sees the row's old ADD
    ''' value.
    ''' </summary>
    Private Sub rpiChkReq_QueryValueByCheckState(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryValueByCheckStateEventArgs) Handles rpiChkReq.QueryValueByCheckState
        Dim objEditor As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)
        Dim objEditValueType As Object = objEditor.EditValue
        ' inti starts at 0 (the Int16 default) and counts matching rows in whichever branch runs.
        Dim inti As Int16
        Select Case e.CheckState
            Case CheckState.Checked
                If TypeOf (objEditValueType) Is Boolean Then
                    e.Value = True
                ElseIf TypeOf (objEditValueType) Is String Then
                    e.Value = "1"
                    gvProfile.SetFocusedRowCellValue("ADD", "1")
                ElseIf TypeOf (objEditValueType) Is Int32 Then
                    e.Value = 1
                Else : e.Value = Nothing : End If
                ' The loop stops once two matches are found, since only whether any default exists
                ' matters below.
                For introw As Int16 = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(introw, "DEFAULT") = "1" Then
                        inti = inti + 1
                        If inti > 1 Then
                            Exit For
                        End If
                    End If
                Next
                ' When no row is default yet, the row just added becomes the default, e.g. the
                ' first profile ticked in an otherwise empty selection.
                If inti = 0 Then
                    gvProfile.SetFocusedRowCellValue("DEFAULT", "1")
                End If
            Case CheckState.Unchecked
                If TypeOf (objEditValueType) Is Boolean Then
                    e.Value = False
                ElseIf TypeOf (objEditValueType) Is String Then
                    e.Value = "0"
                    gvProfile.SetFocusedRowCellValue("ADD", "0")
                ElseIf TypeOf (objEditValueType) Is Int32 Then
                    e.Value = 0
                Else : e.Value = Nothing : End If
                e.Handled = True
                ' bln is a Boolean flag (0 converts to False, 1 to True) recording that the
                ' uncheck was refused.
                Dim bln As Boolean = 0
                For introw As Int16 = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(introw, "ADD") = "1" Then
                        inti = inti + 1
                        If inti > 1 Then
                            Exit For
                        End If
                    End If
                Next
                ' With no row left added, the value is forced back to checked, so the last added
                ' row cannot be removed. Defaults are then left untouched.
                If inti = 0 Then
                    If TypeOf (objEditValueType) Is Boolean Then
                        e.Value = True
                    ElseIf TypeOf (objEditValueType) Is String Then
                        e.Value = "1"
                    ElseIf TypeOf (objEditValueType) Is Int32 Then
                        e.Value = 1
                    Else : e.Value = Nothing : End If
                    bln = 1
                End If
                ' Defaults are reassigned from scratch: every DEFAULT is cleared, then the first
                ' added row in view order gets "1". E.g. A (added, default) and B (added):
                ' unchecking A writes ADD "0" on A, the count finds B, and B becomes the default.
                If bln = 0 Then
                    For introw As Int16 = 0 To gvProfile.RowCount - 1
                        gvProfile.SetRowCellValue(introw, "DEFAULT", "0")
                    Next
                    For introw As Int16 = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(introw, "ADD") = "1" Then
                            gvProfile.SetRowCellValue(introw, "DEFAULT", "1")
                            Exit For
                        End If
                    Next
                End If
            ' The indeterminate state is stored as False, "?" or -1 depending on the value type.
            Case Else
                If TypeOf (objEditValueType) Is Boolean Then
                    e.Value = False
                ElseIf TypeOf (objEditValueType) Is String Then
                    e.Value = "?"
                ElseIf TypeOf (objEditValueType) Is Int32 Then
                    e.Value = -1
                Else : e.Value = Nothing : End If
        End Select
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Keeps DEFAULT tied to ADD for the focused row. An added row becomes the only default, and
    ''' every other row is set to "0". A row that is not added is forced to "0" and the other rows
    ''' are left alone. AcceptChanges after each write marks the rows unchanged, so these edits do
    ''' not show up as pending changes in dtProfile.
    ''' </summary>
    Private Sub rpiDefault_CheckStateChanged(sender As Object, e As EventArgs) Handles rpiDefault.CheckStateChanged
        Try
            Dim Defaultchecked As Boolean = False
            ' The focused row handle is taken as the row whose DEFAULT box was clicked.
            Dim row As Int16 = gvProfile.FocusedRowHandle
            Dim intDefault As Int16 = 0

            If gvProfile.GetRowCellValue(row, "ADD") = "1" Then
                gvProfile.SetRowCellValue(row, "DEFAULT", "1")
                dtProfile.AcceptChanges()
                Defaultchecked = True
            Else
                gvProfile.SetRowCellValue(row, "DEFAULT", "0")
                dtProfile.AcceptChanges()
                Defaultchecked = False
            End If

            ' Row handles 0..RowCount-1 cover every row because grouping is turned off in
            ' CreateProfileTable. E.g. with A default, clicking added row B sets B to "1" and then
            ' A to "0".
            For intDefault = 0 To gvProfile.RowCount - 1
                If Defaultchecked = True And intDefault <> row Then
                    gvProfile.SetRowCellValue(intDefault, "DEFAULT", "0")
                    dtProfile.AcceptChanges()
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the profile-template panel. It shows the group, ensures the grid table exists, then
    ''' either blanks the fields and loads profile defaults for a new template, or loads the
    ''' existing TEMPLATEMASTER row and its saved profile choices.
    ''' </summary>
    Private Sub SetProfileTemplate()

        Dim blnTemplateEditMode As Boolean = True
        Try
            grpProfileTemplate.Visible = True
            CreateProfileTable()

            ' Case blnTemplateEditMode compares against the local True, so this branch is the
            ' edit-mode path.
            Select Case blnfrmEditMode
                Case False
                    txtProfTemp.Text = ""
                    txtProfTempDesc.Text = ""
                    Call ProfileData()
                Case blnTemplateEditMode
                    dsTemplate = New DataSet
                    ' This expects exactly one row for the ID; when none comes back, Rows(0)
                    ' throws and the error is logged without filling the form.
                    dsTemplate = objDB.cmdDataset("SELECT * FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & Replace(strTemplateID, "'", "''") & "'")
                    txtProfTemp.Text = dsTemplate.Tables(0).Rows(0)("TEMPNAME")
                    ' A null description becomes an empty string rather than failing the Text
                    ' assignment.
                    txtProfTempDesc.Text = IIf(IsDBNull(dsTemplate.Tables(0).Rows(0)("TEMPDESC")), "", dsTemplate.Tables(0).Rows(0)("TEMPDESC"))
                    ' The loaded values go into Tag so DuplicateCheck can tell an unchanged name
                    ' from a rename.
                    txtProfTemp.Tag = txtProfTemp.Text
                    txtProfTempDesc.Tag = txtProfTempDesc.Text
                    ' TEMPLOCK is converted implicitly to Boolean for the lock checkbox.
                    chkPreventEditProfile.Checked = dsTemplate.Tables(0).Rows(0)("TEMPLOCK")
                    Call ProfileData(True, strTemplateID)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds dtProfile's five string columns and configures the profile grid. The column guard
    ''' lets this run more than once without adding duplicate columns. The editor setup below runs
    ''' again on every call and adds another repository item each time.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            If dtProfile.Columns.Count = 0 Then
                Dim dtcol(5) As DataColumn

                dtcol(0) = New DataColumn("ADD", Type.GetType("System.String"))
                dtcol(1) = New DataColumn("PROFILEID", Type.GetType("System.String"))
                dtcol(2) = New DataColumn("PROFILE NAME", Type.GetType("System.String"))
                dtcol(3) = New DataColumn("DESCRIPTION", Type.GetType("System.String"))
                dtcol(4) = New DataColumn("DEFAULT", Type.GetType("System.String"))
                dtProfile.Columns.AddRange(dtcol)
            End If

            ' Binding comes before the column lookups below, which find grid columns by the
            ' table's field names.
            gdProfile.DataSource = dtProfile

            ' rpiChkReq is the target of Handles clauses, so assigning a new instance moves both
            ' query handlers onto it. Its "1"/"0" values match the strings that ProfileData and
            ' the handlers write, and DBNull shows as grayed.
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("ADD").ColumnEdit = rpiChkReq
            gvProfile.Columns("DEFAULT").VisibleIndex = 4
            ' rpiDefault is rebuilt the same way, which moves its CheckStateChanged handler onto
            ' the new instance.
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiDefault.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("DEFAULT").ColumnEdit = rpiDefault

            ' PROFILEID is hidden but stays in the data, because ProfileData matches saved
            ' template rows on it.
            gvProfile.Columns("PROFILEID").VisibleIndex = -1
            gvProfile.Columns("ADD").Caption = My.Resources.Grid_Cap_Add
            gvProfile.Columns("PROFILE NAME").Caption = My.Resources.Profile_Text
            gvProfile.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            gvProfile.Columns("DEFAULT").Caption = My.Resources.Default_Text
            gvProfile.Columns("ADD").Width = 40
            gvProfile.Columns("PROFILE NAME").Width = 100
            gvProfile.Columns("DESCRIPTION").Width = 200
            gvProfile.Columns("DEFAULT").Width = 55
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("DEFAULT").OptionsColumn.AllowEdit = True
            gvProfile.Columns("ADD").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False

            ' ADD and DEFAULT cannot be sorted; row order comes from the DefaultView sort set in
            ' ProfileData.
            gvProfile.Columns("ADD").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns("DEFAULT").SortOrder = DevExpress.Data.ColumnSortOrder.None

            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False

            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowFocus = False
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowMove = False
            gvProfile.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
            gvProfile.Columns("ADD").OptionsColumn.AllowMove = False
            gvProfile.Columns("DEFAULT").OptionsColumn.AllowMove = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refills dtProfile from the PROFILE table. For a new template only the row named by the
    ''' General_Profile resource starts added and default. When blnProfileTemplet is True, every
    ''' mark is cleared and then set again from the PROFILETEMPLATE rows of strProfileTemplateID.
    ''' The Finally disposes objDB.sqlcmd on every exit, including the early Exit Sub.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False, Optional ByVal strProfileTemplateID As String = Nothing)
        Try
            dtProfile.Rows.Clear()
            Dim dtProfileData As DataTable = objDB.cmdDataTable("SELECT PROFILEID,PROFILENAME,PROFILEDESC FROM PROFILE")

            Dim dtRow As DataRow
            For index As Int32 = 0 To dtProfileData.Rows.Count - 1
                dtRow = dtProfile.NewRow()
                ' If CreateProfileTable has not added columns, the method leaves before writing to
                ' a row that has none.
                If dtProfile.Columns.Count = 0 Then
                    Exit Sub
                End If

                If dtProfileData.Rows(index)("PROFILENAME").ToString = My.Resources.General_Profile Then
                    ' The integers 1 and 0 are stored as "1" and "0" because the ADD and DEFAULT
                    ' columns are String typed.
                    dtRow(0) = 1
                    dtRow(4) = 1
                Else
                    dtRow(0) = 0
                    dtRow(4) = 0
                End If

                dtRow(1) = dtProfileData.Rows(index)("PROFILEID")
                dtRow(2) = dtProfileData.Rows(index)("PROFILENAME")
                dtRow(3) = dtProfileData.Rows(index)("PROFILEDESC")
                dtProfile.Rows.Add(dtRow)
            Next
            dtProfileData.Dispose()
            ' Rows are matched by PROFILEID rather than by position, so the view order at this
            ' point does not affect which rows get marked.
            If blnProfileTemplet = True Then
                For index As Int32 = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(index, gvProfile.Columns(0), "0")
                    gvProfile.SetRowCellValue(index, gvProfile.Columns(4), "0")
                Next
                dtProfileData = objDB.cmdDataTable("SELECT * FROM PROFILETEMPLATE WHERE PROFTEMPID ='" & Replace(strProfileTemplateID, "'", "''") & "'")
                For index As Int32 = 0 To dtProfileData.Rows.Count - 1
                    For indexcol As Int32 = 0 To gvProfile.RowCount - 1
                        ' Each saved template row is compared with every grid row, so a PROFILEID
                        ' with no grid row is skipped silently.
                        If gvProfile.GetRowCellValue(indexcol, gvProfile.Columns("PROFILEID")) = dtProfileData.Rows(index)("PROFILEID") Then
                            gvProfile.SetRowCellValue(indexcol, gvProfile.Columns(0), "1")
                            ' DEFAULTPROFILE decides the DEFAULT mark only for rows the template
                            ' includes; all other rows keep the "0" set above.
                            If dtProfileData.Rows(index)("DEFAULTPROFILE") = True Then
                                gvProfile.SetRowCellValue(indexcol, gvProfile.Columns(4), "1")
                            Else
                                gvProfile.SetRowCellValue(indexcol, gvProfile.Columns(4), "0")
                            End If
                        End If
                    Next
                Next
                dtProfileData.Dispose()
            End If
            ' Sorting by name happens last, so a General row preset as default appears wherever
            ' its name sorts.
            dtProfile.DefaultView.Sort = "PROFILE NAME"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The Finally runs after success, after a caught error and after the early Exit Sub
            ' alike.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

End Class
