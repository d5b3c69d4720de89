' Loads the stored property, security and audit settings of the focused folder-template tree node
' into the matching panels of the form. Each method filters an in-memory table of dsFolderTemplate
' by the node's FOLTEMPLATEID and then sets the panel's controls from the rows it finds. Security
' and audit work the same way. A node that takes its parent's settings gets option 0 with editing
' disabled. A node that names a template gets option 2 with a read-only view of that template. A
' node with its own rows gets option 1 with editing enabled, and a node with no rows falls back to
' option 0. Names are read through objDB scalar queries, and every failure is logged and shown
' only when show_error is True.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DVCommon
Imports ProfileProperty

Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Takes the profile from the first PROPERTYTABLE row for the focused node and hands
    ''' ProfileProperties1 a copy of all that node's rows. If the node has no rows, the profile
    ''' lookup is filled instead.
    ''' </summary>
    Private Sub SetPropertyData()
        Try
            Dim objDataRow As DataRow()
            objDataRow = dsFolderTemplate.Tables("PROPERTYTABLE").Select("FOLDERFILEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
            If objDataRow.Count > 0 Then
                lkupProfile.EditValue = objDataRow(0)("PROFILEID").ToString
                ' Committing pending changes removes rows marked Deleted, whose fields would throw
                ' if the query below read them.
                dsFolderTemplate.Tables("PROPERTYTABLE").AcceptChanges()
                Dim eRows = From N In dsFolderTemplate.Tables("PROPERTYTABLE") Where N("FOLDERFILEID") = trvFolder.FocusedNode("FOLTEMPLATEID").ToString
                ' CopyToDataTable throws on an empty sequence; the Count check above keeps this
                ' line from running when no rows match.
                Dim dtlocal As DataTable = eRows.Select(Function(N) N).CopyToDataTable()
                ' Passes the shared dtProfile, the node's own copied rows, True and the profile id
                ' taken from the first matching row.
                ProfileProperties1.assigndataset(dtProfile, dtlocal, True, objDataRow(0)("PROFILEID").ToString)
            Else
                FillProfileLookup()
            End If

        Catch ex As Exception
            ' Any failure above is only logged (and optionally shown), so the panel may be left
            ' half-filled.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub SetSecurityData()
        Try
            ' A node that inherits its parent's security shows option 0, hides the template label
            ' and picture, disables the rights grid and buttons, and returns before SECURITYTABLE
            ' is read.
            If trvFolder.FocusedNode("APPLYPARENTSECURITY") = True Then
                rdoSecurityOption.SelectedIndex = 0
                rdoSecurityOption.Visible = True
                pbxDeleteST.Visible = False
                lblSTTitle.Visible = False
                pbxDeleteST.Visible = False
                pbxDeleteST.Tag = Nothing
                cmdAdd.Enabled = False
                cmdRemove.Enabled = False
                gdRight.Enabled = False
                cmdEdit.Enabled = False
                Return
            End If
            Dim dRows As DataRow()
            Dim dr As DataRow
            dRows = dsFolderTemplate.Tables("SECURITYTABLE").Select("FOLDERFILEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
            If dRows.Count > 0 Then
                ' A non-null SECURITYID means the node uses a security template; Tag keeps the
                ' template id and Text shows its name from TEMPLATEMASTER.
                If IsDBNull(dRows(0)("SECURITYID")) = False Then
                    pbxDeleteST.Tag = dRows(0)("SECURITYID")
                    pbxDeleteST.Text = objDB.cmdExecuteScalar("SELECT TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & dRows(0)("SECURITYID").ToString.Replace("'", "''") & "'", False)
                    ' Only a result other than "-1" counts as a found template; on "-1" the code
                    ' falls through to the custom-rights path below with option 1.
                    If pbxDeleteST.Text <> "-1" Then
                        ' blnShowLookUp is held False only while the option index changes and is
                        ' restored to True straight after.
                        blnShowLookUp = False
                        rdoSecurityOption.SelectedIndex = 2
                        blnShowLookUp = True
                        lblSTTitle.Visible = True
                        pbxDeleteST.Visible = True
                        pbxDeleteST.Visible = True
                        rdoSecurityOption.Visible = False
                        cmdEdit.Enabled = False
                        cmdAdd.Enabled = False
                        cmdRemove.Enabled = False
                        gdRight.Enabled = False
                        ' The grid is filled from the template's rights and left disabled, so the
                        ' template cannot be edited here.
                        FillGridRight(pbxDeleteST.Tag)
                        Return
                    End If
                End If
                ' Custom-rights path: option 1 with editing enabled, and FillGridRight is called
                ' with a cleared Tag before the node's own rows are copied in.
                rdoSecurityOption.SelectedIndex = 1
                cmdEdit.Enabled = True
                cmdAdd.Enabled = True
                cmdRemove.Enabled = True
                gdRight.Enabled = True
                rdoSecurityOption.Visible = True
                pbxDeleteST.Tag = Nothing
                FillGridRight(pbxDeleteST.Tag)
                dRows = dsFolderTemplate.Tables("SECURITYTABLE").Select("FOLDERFILEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
                ' dtRight is emptied first, so the grid shows only the focused node's rows.
                dtRight.Rows.Clear()
                For i = 0 To dRows.Count - 1
                    dr = dtRight.NewRow()
                    dr(0) = dRows(i)("USERID")
                    ' An id starting with "UR" is looked up as a user, and only a user with
                    ' DELFLAG '1' gets a name. Any other id is looked up as a group.
                    If dRows(i)("USERID").ToString.StartsWith("UR") = True Then
                        dr(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & dRows(i)("USERID").ToString.Replace("'", "''") & "' AND DELFLAG='1'", False)
                    Else
                        dr(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & dRows(i)("USERID").ToString.Replace("'", "''") & "'", False)
                    End If
                    ' The first 12 characters of URIGHTS fill columns 2 to 13, one flag per
                    ' column. For example, "110000000000" puts "1" in columns 2 and 3 and "0" in
                    ' the rest. A shorter string throws and is caught, leaving dtRight partly
                    ' filled.
                    For j = 0 To 11
                        dr(j + 2) = dRows(i)("URIGHTS").ToString.Substring(j, 1)
                    Next j
                    dtRight.Rows.Add(dr)
                Next
                ' The grid is bound to the first table of dsFileright, and the view of dtRight is
                ' sorted by GUID and then USER.
                gdRight.DataSource = dsFileright.Tables(0)
                dtRight.DefaultView.Sort = "GUID,USER"
            Else
                ' With no security rows, the node falls back to option 0 with all editing
                ' disabled.
                rdoSecurityOption.SelectedIndex = 0
                rdoSecurityOption.Visible = True
                pbxDeleteST.Visible = False
                lblSTTitle.Visible = False
                pbxDeleteST.Visible = False
                pbxDeleteST.Tag = Nothing
                cmdEdit.Enabled = False
                cmdAdd.Enabled = False
                cmdRemove.Enabled = False
                gdRight.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same three-way choice as security, but for audit settings, which are stored as one character
    ''' per event in AUDITFLG.
    ''' </summary>
    Private Sub SetAduitData()
        Try
            ' An inherited audit shows option 0 and disables the settings, then returns without
            ' reading AUDITTABLE.
            If trvFolder.FocusedNode("APPLYPARENTAUDIT") = True Then
                rdoAuditOption.SelectedIndex = 0
                rdoAuditOption.Visible = True
                pbxDeleteAT.Visible = False
                lblATTitle.Visible = False
                pbxDeleteAT.Visible = False
                pbxDeleteAT.Tag = Nothing
                Dim ctrl As New Control
                ' Only direct children of pnlAuditSetting are visited, and the type test is exact,
                ' so subclasses of CheckEdit or PanelControl are not matched.
                For Each ctrl In pnlAuditSetting.Controls
                    If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                        ctrl.Enabled = False
                    End If
                Next
                ' chkSubsettings is enabled after the loop whatever the loop did to it.
                chkSubsettings.Enabled = True
                Return
            End If
            Dim dRows As DataRow()
            dRows = dsFolderTemplate.Tables("AUDITTABLE").Select("FOLDERFILEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
            If dRows.Count > 0 Then
                ' A non-null AUDITTEMPID means the node uses an audit template, whose name is
                ' looked up as for security.
                If IsDBNull(dRows(0)("AUDITTEMPID")) = False Then
                    pbxDeleteAT.Tag = dRows(0)("AUDITTEMPID")
                    pbxDeleteAT.Text = objDB.cmdExecuteScalar("SELECT TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & dRows(0)("AUDITTEMPID").ToString.Replace("'", "''") & "'", False)
                    If pbxDeleteAT.Text <> "-1" Then
                        blnShowLookUp = False
                        rdoAuditOption.SelectedIndex = 2
                        blnShowLookUp = True
                        rdoAuditOption.Visible = False
                        lblATTitle.Visible = True
                        pbxDeleteAT.Visible = True
                        pbxDeleteAT.Visible = True
                        Dim ctrl As New Control
                        For Each ctrl In pnlAuditSetting.Controls
                            If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                                ctrl.Enabled = False
                            End If
                        Next
                        chkSubsettings.Enabled = True
                        ' AuditTemplateData is given the template id kept in Tag to show the
                        ' template's settings while the check boxes stay disabled.
                        AuditTemplateData(pbxDeleteAT.Tag)
                        ' ExitEvent is True only while chkSubsettings.Checked is set from the
                        ' stored flag and is reset to False straight after.
                        ExitEvent = True
                        ' Each flag is one digit turned into a number and then a Boolean. "1"
                        ' gives True and "0" gives False. A non-digit throws FormatException,
                        ' which the Catch handles.
                        chkSubsettings.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(0, 1)))
                        ExitEvent = False
                        Return
                    End If
                End If
                ' Custom-audit path: AUDITFLG position 0 is the subsettings flag and positions 1
                ' to 28 feed one check box each. For example, "01000…" checks only chkView. A
                ' string shorter than 29 characters throws part way through, leaving the option
                ' and enable steps below undone.
                ExitEvent = True
                chkSubsettings.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(0, 1)))
                ExitEvent = False
                chkView.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(1, 1)))
                chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(2, 1)))
                chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(3, 1)))
                chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(4, 1)))
                chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(5, 1)))
                chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(6, 1)))
                chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(7, 1)))
                chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(8, 1)))
                chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(9, 1)))
                ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(10, 1)))
                chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(11, 1)))
                chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(12, 1)))
                chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(13, 1)))
                chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(14, 1)))
                chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(15, 1)))
                chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(16, 1)))
                chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(17, 1)))
                chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(18, 1)))
                chkOverWrite.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(19, 1)))
                chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(20, 1)))
                chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(21, 1)))
                chkUndoCheckout.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(22, 1)))
                chkShare.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(23, 1)))
                chkAssignFlag.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(24, 1)))
                chkWFInitiate.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(25, 1)))
                chkWFComplete.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(26, 1)))
                chkWFCancel.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(27, 1)))
                chkSharedSpace.Checked = Convert.ToBoolean(Convert.ToInt32(dRows(0)("AUDITFLG").ToString.Substring(28, 1)))
                ' Option 1 is set only after every check box has been read, and the settings are
                ' then enabled for editing.
                rdoAuditOption.SelectedIndex = 1
                rdoAuditOption.Visible = True
                pbxDeleteAT.Visible = False
                lblATTitle.Visible = False
                pbxDeleteAT.Visible = False
                pbxDeleteAT.Tag = Nothing
                Dim ctrl1 As New Control
                For Each ctrl1 In pnlAuditSetting.Controls
                    If ctrl1.GetType Is GetType(CheckEdit) Or ctrl1.GetType Is GetType(PanelControl) Then
                        ctrl1.Enabled = True
                    End If
                Next
                chkSubsettings.Enabled = True
            Else
                ' With no audit row, every check box, including chkAll, is cleared before the node
                ' falls back to option 0 with the settings disabled.
                chkAdd.Checked = False
                chkCopy.Checked = False
                chkMove.Checked = False
                chkSecurity.Checked = False
                chkChangedOwner.Checked = False
                chkView.Checked = False
                chkRename.Checked = False
                chkMoved2Trash.Checked = False
                chkRestore.Checked = False
                chkVersion.Checked = False
                chkScanned.Checked = False
                chkRoute.Checked = False
                chkCheckedout.Checked = False
                chkCheckedin.Checked = False
                chkProfile.Checked = False
                chkPerDeleted.Checked = False
                chkExport.Checked = False
                chkScanned.Checked = False
                chkOverWrite.Checked = False
                chkPrint.Checked = False
                chkNotes.Checked = False
                chkUndoCheckout.Checked = False
                chkShare.Checked = False
                chkAssignFlag.Checked = False
                chkWFInitiate.Checked = False
                chkWFComplete.Checked = False
                chkWFCancel.Checked = False
                chkSharedSpace.Checked = False
                ChkAudit.Checked = False
                chkAll.Checked = False
                rdoAuditOption.SelectedIndex = 0
                rdoAuditOption.Visible = True
                pbxDeleteAT.Visible = False
                lblATTitle.Visible = False
                pbxDeleteAT.Visible = False
                pbxDeleteAT.Tag = Nothing
                Dim ctrl As New Control
                For Each ctrl In pnlAuditSetting.Controls
                    If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                        ctrl.Enabled = False
                    End If
                Next
                ' As in the other paths, chkSubsettings ends up enabled after the disabling loop.
                chkSubsettings.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
