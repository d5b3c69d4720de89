Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports ZenriMex.MainModule

Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ' The pages after General: profiles offered in a folder, the item's index values, security,
    ' audit settings, the e-mail alert, the sections of a cabinet, its workflow and the columns
    ' shown. The three option groups of profiles, security and audit offer: 0 the parent folder's
    ' settings, 1 a template's, 2 the ones set here.

    Private dtProfile As New DataTable
    Private dtSectionGrid As DataTable
    Private blnSettingAll As Boolean
    Private blnAlertExists As Boolean
    Private blnRefreshMain As Boolean

#Region "Profiles"
    Private Sub LoadProfiles()
        dtProfile = New DataTable
        dtProfile.Columns.Add("ADD", GetType(String))
        dtProfile.Columns.Add("PROFILEID", GetType(String))
        dtProfile.Columns.Add("PROFILE NAME", GetType(String))
        dtProfile.Columns.Add("DESCRIPTION", GetType(String))
        dtProfile.Columns.Add("DEFAULT", GetType(String))
        gdProfile.DataSource = dtProfile
        gvProfile.PopulateColumns()
        rpiAddChkbox = New RepositoryItemCheckEdit
        rpiChkbox = New RepositoryItemCheckEdit With {.ValueChecked = "1", .ValueUnchecked = "0"}
        gdProfile.RepositoryItems.AddRange(New RepositoryItem() {rpiAddChkbox, rpiChkbox})
        gvProfile.Columns("ADD").ColumnEdit = rpiAddChkbox
        gvProfile.Columns("DEFAULT").ColumnEdit = rpiChkbox
        gvProfile.Columns("PROFILEID").Visible = False
        gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowEdit = False
        gvProfile.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
        gvProfile.Columns("ADD").Width = 40
        gvProfile.Columns("DEFAULT").Width = 55
        gvProfile.OptionsView.ShowGroupPanel = False
        FillTemplateLookup(lkupProfieTemplate, "PF")
        FillTemplateLookup(lkupSecurityTemplate, "SE")
        FillTemplateLookup(lkupAuditTemplate, "AT")
        If strProfileTemplate <> "" AndAlso CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPLATEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strProfileTemplate}, False)) > 0 Then
            lkupProfieTemplate.EditValue = strProfileTemplate
            rdoProfileOption.SelectedIndex = 1
        Else
            rdoProfileOption.SelectedIndex = 2
        End If
        ShowProfiles()
    End Sub

    Private Sub FillTemplateLookup(ByVal lkup As LookUpEdit, ByVal strType As String)
        Dim dt As DataTable = objDB.cmdDataTable("SELECT TEMPLATEID, TEMPNAME FROM TEMPLATEMASTER WHERE TEMPTYPE = @TYPE AND (USERTEMPLATE = 1 OR TEMPLATEID = 'AT00000000') ORDER BY TEMPNAME",
            New ArrayList From {"TYPE"}, New ArrayList From {strType})
        lkup.Properties.Columns.Clear()
        lkup.Properties.DataSource = dt
        lkup.Properties.DisplayMember = "TEMPNAME"
        lkup.Properties.ValueMember = "TEMPLATEID"
        lkup.Properties.Columns.Add(New LookUpColumnInfo("TEMPNAME", My.Resources.Cap_Name))
    End Sub

    ''' <summary>Every profile, ticked where the chosen source (parent, template, the folder) offers it.</summary>
    Private Sub ShowProfiles()
        Dim dtSource As DataTable
        Select Case rdoProfileOption.SelectedIndex
            Case 0
                dtSource = objDB.cmdDataTable("SELECT PROFILEID, DEFAULTPROFILE FROM FOLDERPROFILE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strParentID})
            Case 1
                dtSource = objDB.cmdDataTable("SELECT PROFILEID, DEFAULTPROFILE FROM PROFILETEMPLATE WHERE PROFTEMPID = @ID", New ArrayList From {"ID"}, New ArrayList From {If(lkupProfieTemplate.EditValue, "").ToString})
            Case Else
                dtSource = objDB.cmdDataTable("SELECT PROFILEID, DEFAULTPROFILE FROM FOLDERPROFILE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
        End Select
        dtProfile.Rows.Clear()
        For Each dr As DataRow In objDB.cmdDataTable("SELECT PROFILEID, PROFILENAME, PROFILEDESC FROM PROFILE ORDER BY PROFILENAME").Rows
            Dim drS() As DataRow = dtSource.Select("PROFILEID='" & dr("PROFILEID").ToString.Trim.Replace("'", "''") & "'")
            dtProfile.Rows.Add(If(drS.Length > 0, "1", "0"), dr("PROFILEID").ToString.Trim, dr("PROFILENAME"), dr("PROFILEDESC"),
                               If(drS.Length > 0 AndAlso CBool(drS(0)("DEFAULTPROFILE")), "1", "0"))
        Next
        dtProfile.AcceptChanges()
        gvProfile.OptionsBehavior.Editable = rdoProfileOption.SelectedIndex = 2
        lkupProfieTemplate.Enabled = rdoProfileOption.SelectedIndex = 1
        cmdNewProfile.Enabled = rdoProfileOption.SelectedIndex = 2
    End Sub

    Private Sub rdoProfileOption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdoProfileOption.SelectedIndexChanged
        If blnLoading Then Exit Sub
        ShowProfiles()
        blnProfile = True
        Changed()
    End Sub

    Private Sub lkupProfieTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupProfieTemplate.EditValueChanged, lkupProfieTemplate.Closed
        If blnLoading OrElse rdoProfileOption.SelectedIndex <> 1 Then Exit Sub
        ShowProfiles()
        blnProfile = True
        Changed()
    End Sub

    ''' <summary>The cross beside a template lookup takes the template off.</summary>
    Private Sub pbxDelete_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles pbxDeletePT.ButtonClick, pbxDeleteST.ButtonClick, pbxDeleteAT.ButtonClick
        If sender Is pbxDeletePT Then
            lkupProfieTemplate.EditValue = Nothing
        ElseIf sender Is pbxDeleteST Then
            lkupSecurityTemplate.EditValue = Nothing
        Else
            lkupAuditTemplate.EditValue = Nothing
        End If
    End Sub

    Private Sub pbxDelete_EditValueChanged(sender As Object, e As EventArgs) Handles pbxDeletePT.EditValueChanged, pbxDeleteST.EditValueChanged, pbxDeleteAT.EditValueChanged
        Changed()
    End Sub

    Private Sub rpiAddChkbox_QueryCheckStateByValue(sender As Object, e As QueryCheckStateByValueEventArgs) Handles rpiAddChkbox.QueryCheckStateByValue
        e.CheckState = If(If(e.Value, "").ToString = "1", CheckState.Checked, CheckState.Unchecked)
        e.Handled = True
    End Sub

    ''' <summary>Unticking a profile clears its default; the first ticked profile becomes default when none is.</summary>
    Private Sub rpiAddChkbox_QueryValueByCheckState(sender As Object, e As QueryValueByCheckStateEventArgs) Handles rpiAddChkbox.QueryValueByCheckState
        e.Value = If(e.CheckState = CheckState.Checked, "1", "0")
        e.Handled = True
        Dim row As Integer = gvProfile.FocusedRowHandle
        If e.CheckState <> CheckState.Checked Then
            gvProfile.SetRowCellValue(row, "DEFAULT", "0")
        ElseIf Not dtProfile.AsEnumerable.Any(Function(r) r("DEFAULT").ToString = "1") Then
            gvProfile.SetRowCellValue(row, "DEFAULT", "1")
        End If
        blnProfile = True
        Changed()
    End Sub

    ''' <summary>Space on the Default box of a row: one default, and a default profile is offered.</summary>
    Private Sub rpiChkbox_KeyUp(sender As Object, e As KeyEventArgs) Handles rpiChkbox.KeyUp
        Dim row As Integer = gvProfile.FocusedRowHandle
        If row < 0 OrElse Not CType(sender, CheckEdit).Checked Then Exit Sub
        For i As Integer = 0 To gvProfile.RowCount - 1
            If i <> row Then gvProfile.SetRowCellValue(i, "DEFAULT", "0")
        Next
        gvProfile.SetRowCellValue(row, "ADD", "1")
        blnProfile = True
        Changed()
    End Sub

    Private Sub gvProfile_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        If e.Column.FieldName = "DEFAULT" AndAlso e.Value IsNot Nothing AndAlso e.Value.ToString = "1" Then rpiChkbox_KeyUp(New CheckEdit With {.Checked = True}, Nothing)
    End Sub

    ''' <summary>The ADD and DEFAULT columns show as check boxes; their header text is the page's.</summary>
    Private Sub gvProfile_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfile.CustomColumnDisplayText
        If e.Column.FieldName = "DESCRIPTION" AndAlso e.Value IsNot Nothing Then e.DisplayText = e.Value.ToString.Replace(vbCrLf, " ")
    End Sub

    Private Sub gdProfile_Load(sender As Object, e As EventArgs) Handles gdProfile.Load
        If gvProfile.Columns.ColumnByFieldName("ADD") Is Nothing Then Exit Sub
        gvProfile.Columns("ADD").Caption = My.Resources.Grid_Cap_Add
        gvProfile.Columns("PROFILE NAME").Caption = My.Resources.Profile_Text
        gvProfile.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
        gvProfile.Columns("DEFAULT").Caption = My.Resources.Default_Text
    End Sub

    ''' <summary>A profile made here is offered in the folder at once.</summary>
    Private Sub cmdNewProfile_Click(sender As Object, e As EventArgs) Handles cmdNewProfile.Click
        Using frm As New frmAddProfile(CShort(0))
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End Using
        Dim keep = dtProfile.AsEnumerable.Where(Function(r) r("ADD").ToString = "1").ToDictionary(Function(r) r("PROFILEID").ToString, Function(r) r("DEFAULT").ToString)
        ShowProfiles()
        For Each r As DataRow In dtProfile.Rows
            If keep.ContainsKey(r("PROFILEID").ToString) Then
                r("ADD") = "1"
                r("DEFAULT") = keep(r("PROFILEID").ToString)
            End If
        Next
        blnProfile = True
        Changed()
    End Sub

    Private Sub chkSubsettingProfile_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles chkSubsettingProfile.EditValueChanging
        blnProfile = True
        Changed()
    End Sub
#End Region

#Region "Index values"
    Private Sub ProfileProperties1_ProfileChanged(ByVal value As Object) Handles ProfileProperties1.ProfileChanged
        If blnLoading Then Exit Sub
        blnProperty = True
        Changed()
    End Sub

    Private Sub ProfileProperties1_PropValChanged(ByVal irow As Integer, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Object) Handles ProfileProperties1.PropValChanged
        If blnLoading Then Exit Sub
        blnProperty = True
        Changed()
    End Sub

    Private Sub ProfileProperties1_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles ProfileProperties1.AuditTrailProfileProperty
        AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access)
    End Sub

    ''' <summary>The main window shows the saved values when the dialog closes.</summary>
    Private Sub ProfileProperties1_SavePropertyColumns(ByVal fid As String, ByVal dt As DataTable) Handles ProfileProperties1.SavePropertyColumns
        blnRefreshMain = True
    End Sub

    Private Sub chkIndex_CheckedChanged(sender As Object, e As EventArgs) Handles chkIndex.CheckedChanged
        rdgIndex.Enabled = chkIndex.Checked
        blnProperty = True
        Changed()
    End Sub

    Private Sub rdgIndex_EditValueChanged(sender As Object, e As EventArgs) Handles rdgIndex.EditValueChanged
        Changed()
    End Sub
#End Region

#Region "Security"
    Private Sub LoadSecurity()
        dtRight = MakeSecurityTable()
        dsFileright = New DataSet
        dsFileright.Tables.Add(dtRight)
        gdRight.DataSource = dtRight
        gvRight.PopulateColumns()
        SecurityGridSetting(gvRight)
        If lkupSecurityTemplate.Properties.DataSource Is Nothing Then FillTemplateLookup(lkupSecurityTemplate, "SE")
        If lkupAuditTemplate.Properties.DataSource Is Nothing Then FillTemplateLookup(lkupAuditTemplate, "AT")
        rdoSecurityOption.SelectedIndex = 2
        ShowRights(objDB.cmdDataTable("SELECT S.USERID, COALESCE(U.USERNAME, G.GROUPNAME) AS UNAME, S.URIGHTS FROM SECURITY S LEFT OUTER JOIN USERMASTER U ON U.USERID = S.USERID " &
            "LEFT OUTER JOIN GROUPMASTER G ON G.GROUPID = S.USERID WHERE S.SECURITYID = @ID", New ArrayList From {"ID"}, New ArrayList From {strSecurityID}))
    End Sub

    Private Sub ShowRights(ByVal dt As DataTable)
        dtRight.Rows.Clear()
        For Each dr As DataRow In dt.Rows
            Dim row As DataRow = dtRight.NewRow
            row("GUID") = dr("USERID").ToString.Trim
            row("USER") = dr("UNAME").ToString
            Dim strRights As String = dr("URIGHTS").ToString.PadRight(12, "N"c)
            For j As Integer = 0 To 11
                row(j + 2) = strRights.Substring(j, 1)
            Next
            dtRight.Rows.Add(row)
        Next
        dtRight.AcceptChanges()
        Dim blnEdit As Boolean = rdoSecurityOption.SelectedIndex = 2 AndAlso rdoSecurityOption.Enabled
        cmdAdd.Enabled = blnEdit
        cmdEdit.Enabled = blnEdit
        cmdRemove.Enabled = blnEdit
        lkupSecurityTemplate.Enabled = rdoSecurityOption.SelectedIndex = 1 AndAlso rdoSecurityOption.Enabled
    End Sub

    ''' <summary>The rights of the parent folder, of a template, or the item's own.</summary>
    Private Sub rdoSecurityOption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdoSecurityOption.SelectedIndexChanged
        If blnLoading Then Exit Sub
        Const SQL As String = "SELECT S.USERID, COALESCE(U.USERNAME, G.GROUPNAME) AS UNAME, S.URIGHTS FROM {0} S LEFT OUTER JOIN USERMASTER U ON U.USERID = S.USERID " &
            "LEFT OUTER JOIN GROUPMASTER G ON G.GROUPID = S.USERID WHERE S.SECURITYID = @ID"
        Select Case rdoSecurityOption.SelectedIndex
            Case 0
                Dim strParentSec As String = If(objDB.cmdExecuteScalar("SELECT SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strParentID}, True), "").ToString
                ShowRights(objDB.cmdDataTable(String.Format(SQL, "SECURITY"), New ArrayList From {"ID"}, New ArrayList From {strParentSec}))
            Case 1
                ShowRights(objDB.cmdDataTable(String.Format(SQL, "SECURITYTEMPLATE"), New ArrayList From {"ID"}, New ArrayList From {If(lkupSecurityTemplate.EditValue, "").ToString}))
            Case Else
                ShowRights(objDB.cmdDataTable(String.Format(SQL, "SECURITY"), New ArrayList From {"ID"}, New ArrayList From {strSecurityID}))
        End Select
        blnSecRadioChange = True
        blnSecurity = True
        Changed()
    End Sub

    Private Sub lkupSecurityTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupSecurityTemplate.EditValueChanged, lkupSecurityTemplate.Closed
        If blnLoading OrElse rdoSecurityOption.SelectedIndex <> 1 Then Exit Sub
        rdoSecurityOption_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        If AssignRights(Me, dtRight) Then
            gvRight.RefreshData()
            blnSecurity = True
            Changed()
        End If
    End Sub

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click, gdRight.DoubleClick
        If Not cmdEdit.Enabled OrElse gvRight.FocusedRowHandle < 0 Then Exit Sub
        If AssignRights(Me, dtRight, gvRight.GetDataRow(gvRight.FocusedRowHandle)) Then
            gvRight.RefreshData()
            blnSecurity = True
            Changed()
        End If
    End Sub

    ''' <summary>The administrators' group keeps its rights.</summary>
    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        If gvRight.FocusedRowHandle < 0 Then Exit Sub
        Dim dr As DataRow = gvRight.GetDataRow(gvRight.FocusedRowHandle)
        If dr("GUID").ToString = "GR0001" Then Exit Sub
        dr.Delete()
        dtRight.AcceptChanges()
        blnSecurity = True
        Changed()
    End Sub

    Private Sub chkSubsettingSecurity_CheckedChanged(sender As Object, e As EventArgs) Handles chkSubsettingSecurity.CheckedChanged
        blnSecurity = True
        Changed()
    End Sub
#End Region

#Region "Audit and e-mail alert"
    ''' <summary>The audit check boxes in AUDITFLG order from its second character (event 2 of MainModule.AuditEvent on).</summary>
    Private Function AuditBoxes() As CheckEdit()
        Return New CheckEdit() {chkView, chkAdd, chkCopy, chkRoute, chkRename, chkMove, chkCheckedin,
            chkCheckedout, chkVersion, ChkAudit, chkProfile, chkSecurity, chkChangedOwner, chkMoved2Trash, chkRestore,
            chkPerDeleted, chkExport, chkScanned, chkOverWrite, chkPrint, chkNotes, chkUndoCheckout, chkShare,
            chkAssignFlag, chkWFInitiate, chkWFComplete, chkWFCancel, chkSharedSpace}
    End Function

    Private Function AlertBoxes() As CheckEdit()
        Return New CheckEdit() {chkViewE, chkAddE, chkCopyE, chkRouteE, chkRenameE, chkMoveE, chkCheckedInE,
            chkCheckedoutE, chkVersionE, chkAuditE, chkProfileE, chkSecurityE, chkChangedOwnerE, chkMoved2TrashE, chkRestoreE,
            chkPerDeletedE, chkExportE, chkScannedE, chkOverwriteE, chkPrintE, chkNotesE, chkUndoCheckOutE, chkShareE,
            chkAssignFlagE, chkWFInitiateE, chkWFCompleteE, chkWFCancelE, chkSharedSpaceE}
    End Function

    ''' <summary>The flags string: the first character (subsettings) then one 0/1 per box.</summary>
    Private Shared Function Flags(ByVal strFirst As String, ByVal boxes As CheckEdit()) As String
        Return strFirst & String.Concat(boxes.Select(Function(c) If(c.Checked, "1", "0")))
    End Function

    Private Sub SetFlags(ByVal boxes As CheckEdit(), ByVal strFlags As String)
        blnSettingAll = True
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Checked = strFlags.Length > i + 1 AndAlso strFlags.Substring(i + 1, 1) = "1"
        Next
        chkAll.Checked = Counted(AuditBoxes()).All(Function(c) c.Checked)
        chkAllE.Checked = Counted(AlertBoxes()).All(Function(c) c.Checked)
        blnSettingAll = False
    End Sub

    ''' <summary>The events a disabled feature hides do not count for "All".</summary>
    Private Function Counted(ByVal boxes As CheckEdit()) As List(Of CheckEdit)
        Dim lst As New List(Of CheckEdit)(boxes)
        lst.Remove(chkScanned) : lst.Remove(chkScannedE)
        If Not ShowShareLink Then lst.Remove(chkShare) : lst.Remove(chkShareE)
        If Not ShowWorkFlow Then
            For Each chk As CheckEdit In {chkWFInitiate, chkWFComplete, chkWFCancel, chkWFInitiateE, chkWFCompleteE, chkWFCancelE}
                lst.Remove(chk)
            Next
        End If
        If Not ShowSharedSpace Then lst.Remove(chkSharedSpace) : lst.Remove(chkSharedSpaceE)
        Return lst
    End Function

    Private Sub LoadAudit()
        Dim strFlags As String = If(objDB.cmdExecuteScalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID", New ArrayList From {"ID"}, New ArrayList From {strAuditID}, True), "").ToString
        Dim blnTemplate As Boolean = strAuditID <> "" AndAlso CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPLATEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strAuditID}, False)) > 0
        If blnTemplate Then lkupAuditTemplate.EditValue = strAuditID
        rdoAuditOption.SelectedIndex = If(blnTemplate, 1, 2)
        SetFlags(AuditBoxes(), strFlags)
        If blnfolder Then ChkAuditSub.Checked = CBool(If(objDB.cmdExecuteScalar("SELECT AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID}, True), False))
        EnableAudit()
    End Sub

    Private Sub EnableAudit()
        Dim blnOwn As Boolean = rdoAuditOption.SelectedIndex = 2
        For Each chk As CheckEdit In AuditBoxes()
            chk.Enabled = blnOwn
        Next
        chkAll.Enabled = blnOwn
        lkupAuditTemplate.Enabled = rdoAuditOption.SelectedIndex = 1
    End Sub

    ''' <summary>The parent's or a template's audited events are ticked so the user sees what the item will audit.</summary>
    Private Sub rdoAuditOption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdoAuditOption.SelectedIndexChanged
        If blnLoading Then Exit Sub
        Dim strID As String
        Select Case rdoAuditOption.SelectedIndex
            Case 0
                strID = If(objDB.cmdExecuteScalar("SELECT AUDITID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strParentID}, True), "").ToString
            Case 1
                strID = If(lkupAuditTemplate.EditValue, "").ToString
            Case Else
                strID = strAuditID
        End Select
        SetFlags(AuditBoxes(), If(objDB.cmdExecuteScalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID}, True), "").ToString)
        EnableAudit()
        blnAudittrail = True
        Changed()
    End Sub

    Private Sub lkupAuditTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupAuditTemplate.EditValueChanged, lkupAuditTemplate.Closed
        If blnLoading OrElse rdoAuditOption.SelectedIndex <> 1 Then Exit Sub
        rdoAuditOption_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged, chkAllE.CheckedChanged
        If blnSettingAll OrElse blnLoading Then Exit Sub
        Dim chkAllBox As CheckEdit = CType(sender, CheckEdit)
        Dim lst As List(Of CheckEdit) = Counted(If(chkAllBox Is chkAll, AuditBoxes(), AlertBoxes()))
        ' Unticking "All" clears the events only when all of them were ticked.
        If Not chkAllBox.Checked AndAlso lst.Any(Function(c) Not c.Checked) Then Exit Sub
        blnSettingAll = True
        For Each chk As CheckEdit In lst
            chk.Checked = chkAllBox.Checked
        Next
        blnSettingAll = False
        EventChanged(chkAllBox Is chkAllE)
    End Sub

    Private Sub chkEvent_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAudit.CheckedChanged, chkAdd.CheckedChanged, chkAssignFlag.CheckedChanged,
        chkChangedOwner.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkCopy.CheckedChanged, chkExport.CheckedChanged,
        chkMove.CheckedChanged, chkMoved2Trash.CheckedChanged, chkNotes.CheckedChanged, chkOverWrite.CheckedChanged, chkPerDeleted.CheckedChanged,
        chkPrint.CheckedChanged, chkProfile.CheckedChanged, chkRename.CheckedChanged, chkRestore.CheckedChanged, chkRoute.CheckedChanged,
        chkSecurity.CheckedChanged, chkShare.CheckedChanged, chkSharedSpace.CheckedChanged, chkUndoCheckout.CheckedChanged, chkVersion.CheckedChanged,
        chkView.CheckedChanged, chkWFCancel.CheckedChanged, chkWFComplete.CheckedChanged, chkWFInitiate.CheckedChanged,
        chkAddE.CheckedChanged, chkAssignFlagE.CheckedChanged, chkAuditE.CheckedChanged, chkChangedOwnerE.CheckedChanged, chkCheckedInE.CheckedChanged,
        chkCheckedoutE.CheckedChanged, chkCopyE.CheckedChanged, chkExportE.CheckedChanged, chkMoveE.CheckedChanged, chkMoved2TrashE.CheckedChanged,
        chkNotesE.CheckedChanged, chkOverwriteE.CheckedChanged, chkPerDeletedE.CheckedChanged, chkPrintE.CheckedChanged, chkProfileE.CheckedChanged,
        chkRenameE.CheckedChanged, chkRestoreE.CheckedChanged, chkRouteE.CheckedChanged, chkSecurityE.CheckedChanged, chkShareE.CheckedChanged,
        chkSharedSpaceE.CheckedChanged, chkUndoCheckOutE.CheckedChanged, chkVersionE.CheckedChanged, chkViewE.CheckedChanged,
        chkWFCancelE.CheckedChanged, chkWFCompleteE.CheckedChanged, chkWFInitiateE.CheckedChanged
        If blnSettingAll OrElse blnLoading Then Exit Sub
        Dim blnAlert As Boolean = Array.IndexOf(AlertBoxes(), sender) >= 0
        blnSettingAll = True
        If blnAlert Then chkAllE.Checked = Counted(AlertBoxes()).All(Function(c) c.Checked) Else chkAll.Checked = Counted(AuditBoxes()).All(Function(c) c.Checked)
        blnSettingAll = False
        EventChanged(blnAlert)
    End Sub

    Private Sub EventChanged(ByVal blnAlert As Boolean)
        If blnAlert Then
            blnEmailAlertSettingCheck = True
            RefreshAlertFields()
        Else
            blnAudittrail = True
            blnAuditChange = True
        End If
        Changed()
    End Sub

    Private Sub chkSubsettingsAudit_CheckedChanged(sender As Object, e As EventArgs) Handles chkSubsettingsAudit.CheckedChanged
        blnAudittrail = True
        Changed()
    End Sub

    Private Sub LoadAlert()
        Dim dt As DataTable = objDB.cmdDataTable("SELECT ALERTNAME, USEREMAIL, ALERTVALUE, FREQTYPE, FREQDAY, FREQTIME, INHERIT FROM FOLDERALERT WHERE FOLDERID = @ID",
            New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
        blnAlertExists = dt.Rows.Count > 0
        If blnAlertExists Then
            Dim dr As DataRow = dt.Rows(0)
            txtEmailAlertName.Text = dr("ALERTNAME").ToString
            txtUserEmail.Text = dr("USEREMAIL").ToString
            SetFlags(AlertBoxes(), dr("ALERTVALUE").ToString)
            cmbNotifyType.SelectedIndex = Math.Max(cmbNotifyType.Properties.Items.IndexOf(dr("FREQTYPE").ToString), 0)
            cmbDay.Text = dr("FREQDAY").ToString
            cmbAlertTime.Text = dr("FREQTIME").ToString
            chkSubsettingsEmail.Checked = CBool(dr("INHERIT"))
        ElseIf cmbNotifyType.Properties.Items.Count > 0 Then
            cmbNotifyType.SelectedIndex = 0
        End If
        ' An existing alert is shown read only until Edit is pressed.
        pnlAlert.Enabled = Not blnAlertExists
        btnEditAlert.Enabled = blnAlertExists
        cmdDelAlert.Enabled = blnAlertExists
        RefreshAlertFields()
    End Sub

    Private Sub RefreshAlertFields()
        Dim blnOn As Boolean = pnlAlert.Enabled
        txtEmailAlertName.Enabled = blnOn
        txtUserEmail.Enabled = blnOn
        cmbNotifyType.Enabled = blnOn
        cmbAlertTime.Enabled = blnOn AndAlso cmbNotifyType.SelectedIndex > 0
        cmbDay.Enabled = blnOn AndAlso cmbNotifyType.SelectedIndex > 1
    End Sub

    Private Sub btnEditAlert_Click(sender As Object, e As EventArgs) Handles btnEditAlert.Click
        pnlAlert.Enabled = True
        btnEditAlert.Enabled = False
        RefreshAlertFields()
    End Sub

    ''' <summary>Deleting the alert clears the page; OK or Apply removes it.</summary>
    Private Sub cmdDelAlert_Click(sender As Object, e As EventArgs) Handles cmdDelAlert.Click
        If XtraMessageBox.Show(Me, "Delete the e-mail alert of this folder?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        blnLoading = True
        txtEmailAlertName.Text = ""
        txtUserEmail.Text = ""
        SetFlags(AlertBoxes(), "")
        blnLoading = False
        pnlAlert.Enabled = True
        cmdDelAlert.Enabled = False
        btnEditAlert.Enabled = False
        blnEmailAlertSettingCheck = True
        RefreshAlertFields()
        Changed()
    End Sub

    ''' <summary>Daily alerts run at a time; weekly ones on a day of the week, monthly ones on a day of the month.</summary>
    Private Sub cmbNotifyType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNotifyType.SelectedIndexChanged
        cmbDay.Properties.Items.Clear()
        If cmbNotifyType.SelectedIndex = 2 Then
            cmbDay.Properties.Items.AddRange(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames)
        ElseIf cmbNotifyType.SelectedIndex = 3 Then
            For i As Integer = 1 To 31
                cmbDay.Properties.Items.Add(i.ToString)
            Next
        End If
        If cmbDay.Properties.Items.Count > 0 Then cmbDay.SelectedIndex = 0
        RefreshAlertFields()
        AlertChanged(sender, e)
    End Sub

    Private Sub AlertChanged(sender As Object, e As EventArgs) Handles txtEmailAlertName.EditValueChanged, txtUserEmail.EditValueChanged, cmbDay.SelectedIndexChanged,
        cmbAlertTime.EditValueChanged, chkSubsettingsEmail.CheckStateChanged
        If blnLoading Then Exit Sub
        blnEmailAlertSettingCheck = True
        Changed()
    End Sub

    Private Sub txtEmailAlertName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEmailAlertName.Validating
        txtEmailAlertName.Text = txtEmailAlertName.Text.Trim
    End Sub
#End Region

#Region "Sections"
    Private Sub LoadSections()
        dtSectionGrid = objDB.cmdDataTable("SELECT SECTIONID, SECTIONNAME, SECTIONDESC, SECCOLOR AS COLORNO, ORDERID AS ORDERINDEX, DEFAULTSECTION, SECTYPE FROM SECTION WHERE FOLDERID = @ID ORDER BY ORDERID",
            New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
        Dim dt As New DataTable("SECTION")
        For Each col As String In {"SECTIONID", "SECTIONNAME", "SECTIONDESC", "COLORNO", "DEFAULTSECTION"}
            dt.Columns.Add(col, If(col = "COLORNO", GetType(Object), GetType(String)))
        Next
        dt.Columns.Add("COLOR", GetType(Object))
        For Each dr As DataRow In dtSectionGrid.Rows
            dt.Rows.Add(dr("SECTIONID").ToString.Trim, dr("SECTIONNAME"), dr("SECTIONDESC"), dr("COLORNO"), If(CBool(dr("DEFAULTSECTION")), "1", "0"), "")
        Next
        If dtSectionGrid.Rows.Count > 0 Then RdoSectype.SelectedIndex = CInt(dtSectionGrid.Rows(0)("SECTYPE")) Else RdoSectype.SelectedIndex = 0
        dtSectionGrid = dt
        gdSection.DataSource = dtSectionGrid
        gvSection.PopulateColumns()
        gvSection.Columns("SECTIONID").Visible = False
        gvSection.Columns("COLORNO").Visible = False
        gvSection.Columns("SECTIONNAME").Caption = My.Resources.Resources.Section_Cap_Name
        gvSection.Columns("SECTIONDESC").Caption = My.Resources.Resources.Section_Cap_Desc
        gvSection.Columns("COLOR").Caption = My.Resources.Resources.Section_Cap_color
        gvSection.Columns("DEFAULTSECTION").Caption = My.Resources.Resources.Default_Text
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvSection.Columns
            col.OptionsColumn.AllowEdit = col.FieldName = "DEFAULTSECTION"
        Next
        rpiDefaultSec = New RepositoryItemCheckEdit With {.ValueChecked = "1", .ValueUnchecked = "0"}
        gdSection.RepositoryItems.Add(rpiDefaultSec)
        gvSection.Columns("DEFAULTSECTION").ColumnEdit = rpiDefaultSec
        StrDelete = ""
    End Sub

    Private Sub SectionsChanged()
        blnSectionChange = True
        gvSection.RefreshData()
        Changed()
    End Sub

    Private Sub cmdAddSection_Click(sender As Object, e As EventArgs) Handles cmdAddSection.Click
        Using dlg As New frmSection("", "", 0, CShort(dtSectionGrid.Rows.Count Mod 16), dtSectionGrid)
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            dtSectionGrid.Rows.Add("", dlg.txtSection.Text.Trim, dlg.txtSectionDesc.Text.Trim, dlg.colorSection.EditValue, If(dtSectionGrid.Rows.Count = 0, "1", "0"), "")
        End Using
        SectionsChanged()
    End Sub

    Private Sub cmdEditSection_Click(sender As Object, e As EventArgs) Handles cmdEditSection.Click, gvSection.DoubleClick
        If gvSection.FocusedRowHandle < 0 Then Exit Sub
        Dim dr As DataRow = gvSection.GetDataRow(gvSection.FocusedRowHandle)
        Using dlg As New frmSection(dr("SECTIONNAME").ToString, dr("SECTIONDESC").ToString, CInt(If(IsDBNull(dr("COLORNO")), 0, dr("COLORNO"))), 0, dtSectionGrid)
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            dr("SECTIONNAME") = dlg.txtSection.Text.Trim
            dr("SECTIONDESC") = dlg.txtSectionDesc.Text.Trim
            dr("COLORNO") = dlg.colorSection.EditValue
        End Using
        SectionsChanged()
    End Sub

    ''' <summary>Removed sections are deleted on save (their ids are kept in StrDelete).</summary>
    Private Sub cmdRemoveSection_Click(sender As Object, e As EventArgs) Handles cmdRemoveSection.Click
        If gvSection.FocusedRowHandle < 0 Then Exit Sub
        RemoveSection(gvSection.GetDataRow(gvSection.FocusedRowHandle))
        SectionsChanged()
    End Sub

    Private Sub cmdRemAllSec_Click(sender As Object, e As EventArgs) Handles cmdRemAllSec.Click
        For Each dr As DataRow In dtSectionGrid.Rows.Cast(Of DataRow).ToList
            RemoveSection(dr)
        Next
        SectionsChanged()
    End Sub

    Private Sub RemoveSection(ByVal dr As DataRow)
        If dr("SECTIONID").ToString <> "" Then StrDelete &= dr("SECTIONID").ToString & ","
        dtSectionGrid.Rows.Remove(dr)
    End Sub

    Private Sub cmdUpSec_Click(sender As Object, e As EventArgs) Handles cmdUpSec.Click
        MoveSection(-1)
    End Sub

    Private Sub cmdDownSec_Click(sender As Object, e As EventArgs) Handles cmdDownSec.Click
        MoveSection(1)
    End Sub

    Private Sub MoveSection(ByVal intStep As Integer)
        Dim i As Integer = gvSection.FocusedRowHandle
        If i < 0 OrElse i + intStep < 0 OrElse i + intStep >= dtSectionGrid.Rows.Count Then Exit Sub
        Dim values() As Object = dtSectionGrid.Rows(i).ItemArray
        dtSectionGrid.Rows.RemoveAt(i)
        Dim dr As DataRow = dtSectionGrid.NewRow
        dr.ItemArray = values
        dtSectionGrid.Rows.InsertAt(dr, i + intStep)
        gvSection.FocusedRowHandle = i + intStep
        SectionsChanged()
    End Sub

    ''' <summary>One default section.</summary>
    Private Sub rpiDefaultSec_CheckStateChanged(sender As Object, e As EventArgs) Handles rpiDefaultSec.CheckStateChanged
        Dim row As Integer = gvSection.FocusedRowHandle
        If row < 0 OrElse Not CType(sender, CheckEdit).Checked Then Exit Sub
        For i As Integer = 0 To dtSectionGrid.Rows.Count - 1
            If i <> row Then dtSectionGrid.Rows(i)("DEFAULTSECTION") = "0"
        Next
        SectionsChanged()
    End Sub

    ''' <summary>The colour column shows the section's tab colour.</summary>
    Private Sub gvSection_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvSection.RowCellStyle
        If e.Column.FieldName <> "COLOR" Then Exit Sub
        Dim value As Object = gvSection.GetRowCellValue(e.RowHandle, "COLORNO")
        If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso IsNumeric(value) Then e.Appearance.BackColor = Color.FromArgb(CInt(value))
    End Sub

    Private Sub RdoSectype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RdoSectype.SelectedIndexChanged
        If blnLoading Then Exit Sub
        SectionsChanged()
    End Sub
#End Region

#Region "Workflow"
    Private Sub LoadWorkflow()
        Dim dt As DataTable = objDB.cmdDataTable("SELECT WFID, WFNAME FROM WFMASTER ORDER BY WFNAME")
        lkpWorkflow.Properties.Columns.Clear()
        lkpWorkflow.Properties.DataSource = dt
        lkpWorkflow.Properties.DisplayMember = "WFNAME"
        lkpWorkflow.Properties.ValueMember = "WFID"
        lkpWorkflow.Properties.Columns.Add(New LookUpColumnInfo("WFNAME", My.Resources.Cap_Name))
        Dim wf As Object = objDB.cmdExecuteScalar("SELECT WFINSTANCEID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID}, True)
        lkpWorkflow.EditValue = If(wf Is Nothing OrElse IsDBNull(wf), Nothing, wf)
    End Sub

    Private Sub lkpWorkflow_EditValueChanged(sender As Object, e As EventArgs) Handles lkpWorkflow.EditValueChanged
        If blnLoading Then Exit Sub
        blnWorkflow = True
        Changed()
    End Sub
#End Region

#Region "Columns shown"
    ''' <summary>The indexes and document columns a folder can show, and the ones it shows for the user (or for all).</summary>
    Private Sub LoadColumns()
        dsAvailProp = New DataSet
        dsAvailProp.Tables.Add(objDB.cmdDataTable("SELECT P.PROPERTYID, P.PROPERTYNAME FROM PROPERTIES P WHERE NOT EXISTS (SELECT 1 FROM FOLDERSETTING S " &
            "WHERE S.FOLDERID = @ID AND S.USERID = @USERID AND S.PROPERTYID = P.PROPERTYID) ORDER BY P.PROPERTYNAME",
            New ArrayList From {"ID", "USERID"}, New ArrayList From {strFileFolderID, strUserId.Trim}))
        gdAvailProp.DataSource = dsAvailProp.Tables(0)
        gvAvailProp.PopulateColumns()
        gvAvailProp.Columns("PROPERTYID").Visible = False
        dsDefProp = New DataSet
        Dim dtDef As New DataTable("DEFCOL")
        dtDef.Columns.Add("PROPERTYID", GetType(String))
        dtDef.Columns.Add("PROPERTYNAME", GetType(String))
        dtDef.Columns.Add("ORDERID", GetType(Integer))
        dsDefProp.Tables.Add(dtDef)
        dsAssgProp = New DataSet
        Dim dtAssg As DataTable = objDB.cmdDataTable("SELECT S.PROPERTYID, P.PROPERTYNAME, S.ORDERID FROM FOLDERSETTING S JOIN PROPERTIES P ON P.PROPERTYID = S.PROPERTYID " &
            "WHERE S.FOLDERID = @ID AND S.USERID = @USERID ORDER BY S.ORDERID", New ArrayList From {"ID", "USERID"}, New ArrayList From {strFileFolderID, strUserId.Trim})
        dtAssg.Columns("ORDERID").ReadOnly = False
        dsAssgProp.Tables.Add(dtAssg)
        AddDefCol()
        dsAssgProp.Tables(0).DefaultView.Sort = "ORDERID"
        Dim dtSorted As DataTable = dsAssgProp.Tables(0).DefaultView.ToTable
        dsAssgProp.Tables.Clear()
        dsAssgProp.Tables.Add(dtSorted)
        gdAssgProp.DataSource = dsAssgProp.Tables(0)
        gvAssgProp.PopulateColumns()
        gvAssgProp.Columns(0).Visible = False
        gvAssgProp.Columns(2).Visible = False
        blnCCSet = dsAssgProp.Tables(0).Rows.Count > 0
        ChkPropertyDisplay.Checked = blnCCSet
    End Sub

    Private Sub ChkPropertyDisplay_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        For Each ctl As Control In {CType(grpDefProp, Control), grpAssgProp, cmdAddProperty, cmdRemoveProperty, cmdAddAll, cmdRemoveAll, cmdUp, cmdDown}
            ctl.Enabled = ChkPropertyDisplay.Checked
        Next
        If blnLoading Then Exit Sub
        blnColoumnChoser = True
        Changed()
    End Sub

    Private Sub chkApplyToAllUsers_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyToAllUsers.CheckedChanged
        blnColoumnChoser = True
        Changed()
    End Sub

    Private Sub cmdAddAll_Click(sender As Object, e As EventArgs) Handles cmdAddAll.Click
        For Each src As DataTable In {dsAvailProp.Tables(0), dsDefProp.Tables(0)}
            For Each dr As DataRow In src.Rows.Cast(Of DataRow).ToList
                dsAssgProp.Tables(0).Rows.Add(dr(0), dr(1), dsAssgProp.Tables(0).Rows.Count + 1)
                src.Rows.Remove(dr)
            Next
        Next
        blnColoumnChoser = True
        Changed()
    End Sub

    Private Sub cmdRemoveAll_Click(sender As Object, e As EventArgs) Handles cmdRemoveAll.Click
        For Each dr As DataRow In dsAssgProp.Tables(0).Rows.Cast(Of DataRow).ToList
            If dr(0).ToString.StartsWith("PR") Then
                dsAvailProp.Tables(0).Rows.Add(dr(0), dr(1))
            Else
                dsDefProp.Tables(0).Rows.Add(dr(0), dr(1), dsDefProp.Tables(0).Rows.Count + 1)
            End If
            dsAssgProp.Tables(0).Rows.Remove(dr)
        Next
        blnColoumnChoser = True
        Changed()
    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        MoveColumn(-1)
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        MoveColumn(1)
    End Sub

    Private Sub MoveColumn(ByVal intStep As Integer)
        Dim dt As DataTable = dsAssgProp.Tables(0)
        Dim i As Integer = gvAssgProp.FocusedRowHandle
        If i < 0 OrElse i + intStep < 0 OrElse i + intStep >= dt.Rows.Count Then Exit Sub
        Dim values() As Object = dt.Rows(i).ItemArray
        dt.Rows.RemoveAt(i)
        Dim dr As DataRow = dt.NewRow
        dr.ItemArray = values
        dt.Rows.InsertAt(dr, i + intStep)
        For j As Integer = 0 To dt.Rows.Count - 1
            dt.Rows(j)(2) = j + 1
        Next
        gvAssgProp.FocusedRowHandle = i + intStep
        blnColoumnChoser = True
        Changed()
    End Sub
#End Region

End Class
