Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon

''' <summary>
''' The folder template's helpers the other pieces call (rights grid, audit flags, profile list,
''' display columns, pushing a changed template to the folders made from it) and the handlers of
''' its security, audit, profile and display-column pages.
''' </summary>
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>Set while the profile lookup is filled from code, so its change handler does not reload the grid.</summary>
    Private blnFillingProfileLookup As Boolean
    ''' <summary>Set while "all" or a template sets the audit boxes, so their handlers leave "all" alone.</summary>
    Private blnSettingAudit As Boolean

    ''' <summary>Flags the focused node as changed, when an existing template is edited and the form is not loading.</summary>
    Private Sub MarkChanged()
        If strFormMode = "Edit" AndAlso blnFillTemplate = False AndAlso trvFolder.FocusedNode IsNot Nothing Then
            trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
        End If
    End Sub

#Region "Security"
    ''' <summary>A new rights table (GUID, USER, the twelve rights as Y/N) bound to the rights grid.</summary>
    Private Sub CreateTableSecurity()
        Try
            dtRight = MakeSecurityTable()
            dsFileright = New DataSet
            dsFileright.Tables.Add(dtRight)
            gdRight.DataSource = dtRight
            gvRight.PopulateColumns()
            SecurityGridSetting(gvRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The rights grid shows a security template's users and groups (objTemplateId), or, without
    ''' one, the rights a new folder starts with: the administrators and the template's author
    ''' holding every right.
    ''' </summary>
    Private Sub FillGridRight(ByVal objTemplateId As Object)
        Try
            If dtRight Is Nothing OrElse dtRight.Columns.Count = 0 OrElse dsFileright Is Nothing Then CreateTableSecurity()
            dtRight.Rows.Clear()
            If objTemplateId Is Nothing OrElse IsDBNull(objTemplateId) OrElse objTemplateId.ToString = "" Then
                Dim strAll As String = New String("Y"c, 12)
                Dim objAdmins As Object = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID = 'GR0001'", False)
                AddRightRow("GR0001", If(objAdmins Is Nothing OrElse IsDBNull(objAdmins), "", objAdmins.ToString), strAll)
                If strUserId <> "" Then AddRightRow(strUserId, strUserName, strAll)
            Else
                Dim dt As DataTable = objDB.cmdDataTable("SELECT S.USERID, COALESCE(U.USERNAME, G.GROUPNAME) AS UNAME, S.URIGHTS FROM SECURITYTEMPLATE S " &
                    "LEFT OUTER JOIN USERMASTER U ON U.USERID = S.USERID LEFT OUTER JOIN GROUPMASTER G ON G.GROUPID = S.USERID WHERE S.SECURITYID = @ID",
                    New ArrayList From {"ID"}, New ArrayList From {objTemplateId.ToString})
                For Each dr As DataRow In dt.Rows
                    AddRightRow(dr("USERID").ToString, dr("UNAME").ToString, dr("URIGHTS").ToString)
                Next
            End If
            dtRight.AcceptChanges()
            gdRight.DataSource = dsFileright.Tables(0)
            dtRight.DefaultView.Sort = "GUID,USER"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub AddRightRow(ByVal strID As String, ByVal strName As String, ByVal strRights As String)
        Dim dr As DataRow = dtRight.NewRow
        dr("GUID") = strID.Trim
        dr("USER") = strName
        strRights = strRights.Replace("1", "Y").Replace("0", "N").PadRight(12, "N"c)
        For j As Integer = 0 To 11
            dr(j + 2) = strRights.Substring(j, 1)
        Next
        dtRight.Rows.Add(dr)
    End Sub

    ''' <summary>Inherit the parent's rights (0), give the folder its own (1) or take a security template's (2).</summary>
    Private Sub rdoSecurityOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoSecurityOption.SelectedIndexChanged
        Try
            If blnShowLookUp <> True Then
                blnShowLookUp = True
                Exit Sub
            End If
            Dim blnOwn As Boolean = rdoSecurityOption.SelectedIndex = 1
            cmdAdd.Enabled = blnOwn
            cmdEdit.Enabled = blnOwn
            cmdRemove.Enabled = blnOwn
            gdRight.Enabled = blnOwn
            If rdoSecurityOption.SelectedIndex = 2 Then
                ShowTemplateList("Security")
            ElseIf blnOwn AndAlso dtRight IsNot Nothing AndAlso dtRight.Rows.Count = 0 Then
                FillGridRight(Nothing)
            End If
            If trvFolder.FocusedNode IsNot Nothing AndAlso Not blnFillTemplate Then
                trvFolder.FocusedNode.SetValue("APPLYPARENTSECURITY", rdoSecurityOption.SelectedIndex = 0)
            End If
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lkupSecurityTemplate_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkupSecurityTemplate.EditValueChanged
        Try
            If lkupSecurityTemplate.EditValue Is Nothing OrElse lkupSecurityTemplate.EditValue.ToString = "" Then Exit Sub
            pbxDeleteST.Tag = lkupSecurityTemplate.EditValue
            pbxDeleteST.Text = lkupSecurityTemplate.Text
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A template picked shows its rights, read-only; none picked goes back to the parent's rights.</summary>
    Private Sub lkupSecurityTemplate_Closed(ByVal sender As Object, ByVal e As ClosedEventArgs) Handles lkupSecurityTemplate.Closed
        Try
            lkupSecurityTemplate.Visible = False
            If pbxDeleteST.Text = "" OrElse pbxDeleteST.Tag Is Nothing Then
                pbxDeleteST.Tag = Nothing
                lblSTTitle.Visible = False
                pbxDeleteST.Visible = False
                rdoSecurityOption.Visible = True
                rdoSecurityOption.SelectedIndex = 0
            Else
                rdoSecurityOption.Visible = False
                lblSTTitle.Visible = True
                pbxDeleteST.Visible = True
                pbxDeleteST.ToolTip = pbxDeleteST.Text
                cmdAdd.Enabled = False
                cmdEdit.Enabled = False
                cmdRemove.Enabled = False
                gdRight.Enabled = False
                FillGridRight(pbxDeleteST.Tag)
            End If
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        Try
            If AssignRights(Me, dtRight) Then
                gvRight.RefreshData()
                MarkChanged()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Changes the rights of the user or group focused in the grid.</summary>
    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEdit.Click
        Try
            If Not cmdEdit.Enabled OrElse gvRight.FocusedRowHandle < 0 Then Exit Sub
            If AssignRights(Me, dtRight, gvRight.GetDataRow(gvRight.FocusedRowHandle)) Then
                gvRight.RefreshData()
                MarkChanged()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Takes the focused user or group off the folder (the administrators' group stays).</summary>
    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemove.Click
        Try
            If gvRight.FocusedRowHandle < 0 Then Exit Sub
            Dim dr As DataRow = gvRight.GetDataRow(gvRight.FocusedRowHandle)
            If dr Is Nothing OrElse dr("GUID").ToString = "GR0001" Then Exit Sub
            dr.Delete()
            dtRight.AcceptChanges()
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Audit"
    ''' <summary>The audit boxes in AUDITFLG order, positions 1 to 28 (position 0 is chkSubsettings).</summary>
    Private Function AuditBoxes() As CheckEdit()
        Return {chkView, chkAdd, chkCopy, chkRoute, chkRename, chkMove, chkCheckedin, chkCheckedout, chkVersion, ChkAudit,
                chkProfile, chkSecurity, chkChangedOwner, chkMoved2Trash, chkRestore, chkPerDeleted, chkExport, chkScanned,
                chkOverWrite, chkPrint, chkNotes, chkUndoCheckout, chkShare, chkAssignFlag, chkWFInitiate, chkWFComplete,
                chkWFCancel, chkSharedSpace}
    End Function

    ''' <summary>AUDITFLG of the folder: chkSubsettings then one 0/1 per audited event.</summary>
    Private Function getAuditflags() As String
        Dim sb As New System.Text.StringBuilder(If(chkSubsettings.Checked, "1", "0"))
        For Each chk As CheckEdit In AuditBoxes()
            sb.Append(If(chk.Checked, "1", "0"))
        Next
        Return sb.ToString
    End Function

    ''' <summary>The boxes show the events an audit template (AUDITTEMPLATE.AUDITFLG) audits.</summary>
    Private Sub AuditTemplateData(ByVal objTemplateId As Object)
        Try
            If objTemplateId Is Nothing OrElse IsDBNull(objTemplateId) Then Exit Sub
            Dim objFlags As Object = objDB.cmdExecuteScalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID",
                                                            New ArrayList From {"ID"}, New ArrayList From {objTemplateId.ToString}, True)
            Dim strFlags As String = If(objFlags Is Nothing OrElse IsDBNull(objFlags), "", objFlags.ToString)
            blnSettingAudit = True
            Dim boxes As CheckEdit() = AuditBoxes()
            For i As Integer = 0 To boxes.Length - 1
                boxes(i).Checked = strFlags.Length > i + 1 AndAlso strFlags.Substring(i + 1, 1) = "1"
            Next
            chkAll.Checked = CountedAuditBoxes().All(Function(c) c.Checked)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            blnSettingAudit = False
        End Try
    End Sub

    ''' <summary>The boxes "all" stands for: those of the features this installation shows.</summary>
    Private Function CountedAuditBoxes() As List(Of CheckEdit)
        Dim lst As New List(Of CheckEdit)(AuditBoxes())
        lst.Remove(chkScanned)
        If Not ShowShareLink Then lst.Remove(chkShare)
        If Not ShowWorkFlow Then lst.Remove(chkWFInitiate) : lst.Remove(chkWFComplete) : lst.Remove(chkWFCancel)
        If Not ShowSharedSpace Then lst.Remove(chkSharedSpace)
        Return lst
    End Function

    ''' <summary>"All" ticks every event; unticking it clears them when all were ticked.</summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAll.CheckedChanged
        Try
            If blnSettingAudit Then Exit Sub
            Dim lst As List(Of CheckEdit) = CountedAuditBoxes()
            If Not chkAll.Checked AndAlso lst.Any(Function(c) Not c.Checked) Then Exit Sub
            blnSettingAudit = True
            For Each chk As CheckEdit In lst
                chk.Checked = chkAll.Checked
            Next
            blnSettingAudit = False
            MarkChanged()
        Catch ex As Exception
            blnSettingAudit = False
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>An event ticked or cleared keeps "all" true to the boxes and marks the folder changed.</summary>
    Private Sub chkAuditEvent_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkAudit.CheckedChanged, chkAdd.CheckedChanged,
        chkAssignFlag.CheckedChanged, chkChangedOwner.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkCopy.CheckedChanged,
        chkExport.CheckedChanged, chkMove.CheckedChanged, chkMoved2Trash.CheckedChanged, chkNotes.CheckedChanged, chkOverWrite.CheckedChanged,
        chkPerDeleted.CheckedChanged, chkPrint.CheckedChanged, chkProfile.CheckedChanged, chkRename.CheckedChanged, chkRestore.CheckedChanged,
        chkRoute.CheckedChanged, chkSecurity.CheckedChanged, chkShare.CheckedChanged, chkSharedSpace.CheckedChanged, chkUndoCheckout.CheckedChanged,
        chkVersion.CheckedChanged, chkView.CheckedChanged, chkWFCancel.CheckedChanged, chkWFComplete.CheckedChanged, chkWFInitiate.CheckedChanged
        Try
            If blnSettingAudit Then Exit Sub
            blnSettingAudit = True
            chkAll.Checked = CountedAuditBoxes().All(Function(c) c.Checked)
            blnSettingAudit = False
            MarkChanged()
        Catch ex As Exception
            blnSettingAudit = False
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Inherit the parent's audit (0), audit the events ticked here (1) or take an audit template's (2).</summary>
    Private Sub rdoAuditOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoAuditOption.SelectedIndexChanged
        Try
            If blnShowLookUp <> True Then
                blnShowLookUp = True
                Exit Sub
            End If
            Dim blnOwn As Boolean = rdoAuditOption.SelectedIndex = 1
            For Each ctrl As Control In pnlAuditSetting.Controls
                If TypeOf ctrl Is CheckEdit OrElse TypeOf ctrl Is PanelControl Then ctrl.Enabled = blnOwn
            Next
            chkSubsettings.Enabled = True
            If rdoAuditOption.SelectedIndex = 2 Then ShowTemplateList("Audit")
            If trvFolder.FocusedNode IsNot Nothing AndAlso Not blnFillTemplate Then
                trvFolder.FocusedNode.SetValue("APPLYPARENTAUDIT", rdoAuditOption.SelectedIndex = 0)
            End If
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lkupAuditTemplate_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkupAuditTemplate.EditValueChanged
        Try
            If lkupAuditTemplate.EditValue Is Nothing OrElse lkupAuditTemplate.EditValue.ToString = "" Then Exit Sub
            pbxDeleteAT.Tag = lkupAuditTemplate.EditValue
            pbxDeleteAT.Text = lkupAuditTemplate.Text
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A template picked shows its events, read-only; none picked goes back to the parent's audit.</summary>
    Private Sub lkupAuditTemplate_Closed(ByVal sender As Object, ByVal e As ClosedEventArgs) Handles lkupAuditTemplate.Closed
        Try
            lkupAuditTemplate.Visible = False
            If pbxDeleteAT.Text = "" OrElse pbxDeleteAT.Tag Is Nothing Then
                pbxDeleteAT.Tag = Nothing
                lblATTitle.Visible = False
                pbxDeleteAT.Visible = False
                rdoAuditOption.Visible = True
                rdoAuditOption.SelectedIndex = 0
            Else
                rdoAuditOption.Visible = False
                lblATTitle.Visible = True
                pbxDeleteAT.Visible = True
                pbxDeleteAT.ToolTip = pbxDeleteAT.Text
                For Each ctrl As Control In pnlAuditSetting.Controls
                    If TypeOf ctrl Is CheckEdit OrElse TypeOf ctrl Is PanelControl Then ctrl.Enabled = False
                Next
                chkSubsettings.Enabled = True
                AuditTemplateData(pbxDeleteAT.Tag)
            End If
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Profiles and index values"
    ''' <summary>
    ''' The profiles ticked on the profile page are the ones the index-value page offers, the default
    ''' one (or the first) shown with its properties.
    ''' </summary>
    Private Sub FillProfileLookup()
        Try
            Dim dtOffered As New DataTable
            dtOffered.Columns.Add("PROFILEID", GetType(String))
            dtOffered.Columns.Add("PROFILENAME", GetType(String))
            Dim strDefault As String = ""
            For Each dr As DataRow In dtProfile.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                If dr("ADD").ToString = "1" OrElse dr("ADD").ToString.ToUpper(Cl_En) = "TRUE" Then
                    dtOffered.Rows.Add(dr("PROFILEID"), dr("PROFILENAME"))
                    If strDefault = "" AndAlso (dr("DEFAULT").ToString = "1" OrElse dr("DEFAULT").ToString.ToUpper(Cl_En) = "TRUE") Then strDefault = dr("PROFILEID").ToString
                End If
            Next
            If strDefault = "" AndAlso dtOffered.Rows.Count > 0 Then strDefault = dtOffered.Rows(0)("PROFILEID").ToString
            blnFillingProfileLookup = True
            lkupProfile.Properties.Columns.Clear()
            lkupProfile.Properties.DataSource = dtOffered
            lkupProfile.Properties.DisplayMember = "PROFILENAME"
            lkupProfile.Properties.ValueMember = "PROFILEID"
            lkupProfile.Properties.Columns.Add(New LookUpColumnInfo("PROFILENAME"))
            lkupProfile.EditValue = If(strDefault = "", Nothing, strDefault)
            blnFillingProfileLookup = False
            ProfileProperties1.assigndataset(dtOffered, Nothing, False, strDefault)
        Catch ex As Exception
            blnFillingProfileLookup = False
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A folder or file just added to the template takes its parent's profiles until they are changed.</summary>
    Private Sub SetProfile()
        Try
            blnShowLookUp = True
            pbxDeletePT.Tag = Nothing
            pbxDeletePT.Text = ""
            lblPTTitle.Visible = False
            pbxDeletePT.Visible = False
            rdoProfileOption.Visible = True
            rdoProfileOption.SelectedIndex = 0
            gdProfile.Enabled = False
            ProfileData(False, Nothing)
            FillProfileLookup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The index values page shows the profile chosen here, with its default values.</summary>
    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkupProfile.EditValueChanged
        Try
            If blnFillingProfileLookup Then Exit Sub
            ProfileProperties1.assigndataset(TryCast(lkupProfile.Properties.DataSource, DataTable), Nothing, False, If(lkupProfile.EditValue, "").ToString)
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A list-type index is given its value from the list of its values (PROPERTYVALUE).</summary>
    Private Sub gvProperty_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProperty.CustomRowCellEdit
        Try
            If e.Column Is Nothing OrElse e.Column.FieldName <> "DEFAULTVALUE" Then Exit Sub
            Dim strType As String = Convert.ToString(gvProperty.GetRowCellValue(e.RowHandle, "DATATYPE")).ToUpper(Cl_En)
            If strType <> "LOOKUP" AndAlso strType <> "LIST" Then Exit Sub
            Dim strPropId As String = Convert.ToString(gvProperty.GetRowCellValue(e.RowHandle, "PROPERTYID"))
            Dim dt As DataTable = objDB.cmdDataTable("SELECT PROPERTYVALUE FROM PROPERTYVALUE WHERE PROPERTYID = @ID ORDER BY PROPERTYVALUE",
                                                     New ArrayList From {"ID"}, New ArrayList From {strPropId})
            rpilookupedit.Columns.Clear()
            rpilookupedit.DataSource = dt
            rpilookupedit.DisplayMember = "PROPERTYVALUE"
            rpilookupedit.ValueMember = "PROPERTYVALUE"
            rpilookupedit.Columns.Add(New LookUpColumnInfo("PROPERTYVALUE"))
            rpilookupedit.ShowHeader = False
            rpilookupedit.NullText = ""
            rpilookupedit.Tag = strPropId
            e.RepositoryItem = rpilookupedit
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Delete clears the list value chosen.</summary>
    Private Sub rpilookupedit_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles rpilookupedit.KeyUp
        If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
            DirectCast(sender, BaseEdit).EditValue = DBNull.Value
            gvProperty.SetFocusedRowCellValue("DEFAULTVALUE", DBNull.Value)
        End If
    End Sub

    ''' <summary>A value typed that the list lacks is taken as it is.</summary>
    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As Object, ByVal e As ProcessNewValueEventArgs) Handles rpilookupedit.ProcessNewValue
        Try
            If e.DisplayValue Is Nothing OrElse e.DisplayValue.ToString.Trim = "" Then Exit Sub
            Dim dt As DataTable = TryCast(rpilookupedit.DataSource, DataTable)
            If dt IsNot Nothing Then dt.Rows.Add(e.DisplayValue.ToString)
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Display columns"
    ''' <summary>The column chooser works only while the folder's own display columns are wanted.</summary>
    Private Sub Coloumnchooser()
        Try
            If ChkPropertyDisplay.Checked AndAlso (dsAssgProp.Tables.Count = 0 OrElse dsAvailProp.Tables.Count = 0 OrElse dsDefProp.Tables.Count = 0) Then
                SetDefaultColoumnChooser()
            End If
            Dim blnOn As Boolean = ChkPropertyDisplay.Checked
            gdAvailProp.Enabled = blnOn
            gdDefCol.Enabled = blnOn
            gdAssgProp.Enabled = blnOn
            cmdAddProperty.Enabled = blnOn
            cmdRemoveProperty.Enabled = blnOn
            cmdAddAll.Enabled = blnOn
            cmdRemoveAll.Enabled = blnOn
            cmdUp.Enabled = blnOn
            cmdDown.Enabled = blnOn
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The chooser as a folder without columns of its own has it: nothing chosen, every index and
    ''' every document column (DC0001-DC0008, DC0010) offered.
    ''' </summary>
    Private Sub SetDefaultColoumnChooser()
        Try
            dsAssgProp.Tables.Clear()
            dsAssgProp.Tables.Add(NewColumnTable())
            gvAssgProp.Columns.Clear()
            gdAssgProp.DataSource = dsAssgProp.Tables(0)
            If gvAssgProp.Columns.Count = 0 Then gvAssgProp.PopulateColumns()
            If gvAssgProp.Columns("PROPERTYID") IsNot Nothing Then gvAssgProp.Columns("PROPERTYID").Visible = False
            If gvAssgProp.Columns("ORDERID") IsNot Nothing Then gvAssgProp.Columns("ORDERID").Visible = False

            dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME FROM PROPERTIES ORDER BY PROPERTYNAME")
            gvAvailProp.Columns.Clear()
            gdAvailProp.DataSource = dsAvailProp.Tables(0)
            If gvAvailProp.Columns.Count = 0 Then gvAvailProp.PopulateColumns()
            If gvAvailProp.Columns.Count > 1 Then
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Caption = My.Resources.Grid_Cap_OtherFileIndex
            End If

            dsDefProp.Tables.Clear()
            Dim dtDef As DataTable = NewColumnTable()
            Dim names As String() = {My.Resources.clsGrid_Cap_FDesc, My.Resources.clsGrid_Cap_DisplaySize, My.Resources.clsGrid_Cap_Version,
                                     My.Resources.clsGrid_Cap_OutBy, My.Resources.clsGrid_Cap_PageCount, My.Resources.clsGrid_Cap_ModifiedDt,
                                     My.Resources.clsGrid_Cap_CreatedDt, My.Resources.clsGrid_Cap_AccessedDt, Nothing, My.Resources.clsGrid_Cap_DocID}
            For i As Integer = 0 To names.Length - 1
                If names(i) IsNot Nothing Then dtDef.Rows.Add("DC" & (i + 1).ToString("0000"), names(i))
            Next
            dsDefProp.Tables.Add(dtDef)
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DEFCOL")
            If gvDefCol.Columns.Count = 0 Then gvDefCol.PopulateColumns()
            If gvDefCol.Columns.Count > 1 Then
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Caption = My.Resources.FileAttrib
            End If
            If gvDefCol.Columns("ORDERID") IsNot Nothing Then gvDefCol.Columns("ORDERID").Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A display-column list: PROPERTYID, its caption (FILE ATTRIBUTES) and ORDERID.</summary>
    Private Shared Function NewColumnTable() As DataTable
        Dim dt As New DataTable("DEFCOL")
        dt.Columns.Add("PROPERTYID")
        dt.Columns.Add("FILE ATTRIBUTES")
        dt.Columns.Add("ORDERID", Type.GetType("System.Double"))
        dt.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
        Return dt
    End Function

    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gdAvailProp.Click
        blnDC = False
        blnDP = True
    End Sub

    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gdDefCol.Click
        blnDC = True
        blnDP = False
    End Sub

    ''' <summary>Moves the index or document column last clicked to the end of the chosen list.</summary>
    Private Sub cmdAddProperty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddProperty.Click
        Try
            Dim gv As GridView = If(blnDC, gvDefCol, gvAvailProp)
            If Not (blnDC OrElse blnDP) OrElse gv.FocusedRowHandle < 0 OrElse dsAssgProp.Tables.Count = 0 Then Exit Sub
            Dim drFrom As DataRow = gv.GetDataRow(gv.FocusedRowHandle)
            If drFrom Is Nothing Then Exit Sub
            Dim dtAssg As DataTable = dsAssgProp.Tables(0)
            dtAssg.Rows.Add(drFrom(0), drFrom(1), dtAssg.Rows.Count + 1)
            drFrom.Table.Rows.Remove(drFrom)
            gvAssgProp.RefreshData()
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Gives the chosen column focused back to its list (document columns "DC...", indexes the others).</summary>
    Private Sub cmdRemoveProperty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemoveProperty.Click
        Try
            If gvAssgProp.FocusedRowHandle < 0 Then Exit Sub
            Dim dr As DataRow = gvAssgProp.GetDataRow(gvAssgProp.FocusedRowHandle)
            If dr Is Nothing Then Exit Sub
            If dr("PROPERTYID").ToString.StartsWith("DC") Then
                If dsDefProp.Tables.Count > 0 Then dsDefProp.Tables(0).Rows.Add(dr("PROPERTYID"), dr("FILE ATTRIBUTES"))
            ElseIf dsAvailProp.Tables.Count > 0 Then
                dsAvailProp.Tables(0).Rows.Add(dr("PROPERTYID"), dr("FILE ATTRIBUTES"))
            End If
            dsAssgProp.Tables(0).Rows.Remove(dr)
            RenumberColumns()
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUp.Click
        MoveChosenColumn(-1)
    End Sub

    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDown.Click
        MoveChosenColumn(1)
    End Sub

    Private Sub MoveChosenColumn(ByVal intStep As Integer)
        Try
            If dsAssgProp.Tables.Count = 0 Then Exit Sub
            Dim intRow As Integer = gvAssgProp.FocusedRowHandle
            Dim dt As DataTable = dsAssgProp.Tables(0)
            If intRow < 0 OrElse intRow + intStep < 0 OrElse intRow + intStep >= dt.Rows.Count Then Exit Sub
            Dim values As Object() = dt.Rows(intRow).ItemArray
            dt.Rows(intRow).ItemArray = dt.Rows(intRow + intStep).ItemArray
            dt.Rows(intRow + intStep).ItemArray = values
            RenumberColumns()
            gvAssgProp.FocusedRowHandle = intRow + intStep
            MarkChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub RenumberColumns()
        For i As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
            dsAssgProp.Tables(0).Rows(i)("ORDERID") = i + 1
        Next
        gvAssgProp.RefreshData()
    End Sub
#End Region

#Region "Folders made from the template"
    ''' <summary>
    ''' Brings the folders made from a template's folder (FOLDERTEMPLATEASSIGN) up to its saved
    ''' state: a folder still named as the template's folder was (strOldName) takes its new name,
    ''' and its description and notes. A folder new in the template (drNew) is made in every folder
    ''' made from its parent, with the template's security, profiles and audit. blnCreateVersion
    ''' applies to the template's documents, which the folders keep as filed.
    ''' </summary>
    Private Sub ApplytoAllFolderFile(ByVal objTemplateObjId As Object, ByVal strOldName As String, ByVal drNew As DataRow, ByVal blnCreateVersion As Boolean)
        Try
            Dim strObjId As String = Convert.ToString(objTemplateObjId)
            If strObjId = "" OrElse Not strObjId.StartsWith("TD") Then Exit Sub
            Dim dtObj As DataTable = objDB.cmdDataTable("SELECT FILEFOLDERNAME, FOLDERHEADER, FOLDERDESC, NOTES, PROFILEID, SECURITYID, AUDITID, AUDITINHERIT, ACTUALICON FROM FOLDERTEMPLATESTRUCTURE WHERE FILEFOLDERID = @ID",
                                                        New ArrayList From {"ID"}, New ArrayList From {strObjId})
            If dtObj Is Nothing OrElse dtObj.Rows.Count = 0 Then Exit Sub
            Dim drObj As DataRow = dtObj.Rows(0)
            If drNew Is Nothing Then
                Dim dtFolders As DataTable = objDB.cmdDataTable("SELECT F.FOLDERID, F.FOLDERNAME FROM FOLDERTEMPLATEASSIGN A JOIN FOLDERSTRUCTURE F ON F.FOLDERID = A.FILEFOLDERID WHERE A.FILEFOLDERTEMPLATEID = @ID AND F.FOLDERDELETEFLAG = 'N'",
                                                                New ArrayList From {"ID"}, New ArrayList From {strObjId})
                For Each dr As DataRow In dtFolders.Rows
                    Dim strName As String = dr("FOLDERNAME").ToString
                    If strOldName IsNot Nothing AndAlso String.Equals(strName, strOldName, StringComparison.OrdinalIgnoreCase) Then strName = drObj("FILEFOLDERNAME").ToString
                    objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERNAME = @NAME, FOLDERDESC = @DESC, NOTES = @NOTES, FOLDERMODIFIEDDATE = CURRENT_TIMESTAMP WHERE FOLDERID = @ID",
                                             New ArrayList From {"NAME", "DESC", "NOTES", "ID"},
                                             New ArrayList From {strName, drObj("FOLDERDESC"), drObj("NOTES"), dr("FOLDERID")}, Nothing, Nothing)
                Next
            Else
                If IsDBNull(drObj("FOLDERHEADER")) Then Exit Sub
                Dim dtParents As DataTable = objDB.cmdDataTable("SELECT F.FOLDERID FROM FOLDERTEMPLATEASSIGN A JOIN FOLDERSTRUCTURE F ON F.FOLDERID = A.FILEFOLDERID WHERE A.FILEFOLDERTEMPLATEID = @ID AND F.FOLDERDELETEFLAG = 'N'",
                                                                New ArrayList From {"ID"}, New ArrayList From {drObj("FOLDERHEADER").ToString})
                For Each drParent As DataRow In dtParents.Rows
                    Dim arrName As New ArrayList From {"OPERATION", "FOLDER_STATUS", "SRCFID", "UID", "FHEAD", "FNAME", "FDESC", "SEID", "PFID", "ATID", "AUDITINHERIT", "NOTES", "ICONID", "FOLDERID"}
                    Dim arrValue As New ArrayList From {DBNull.Value, "MERGE", DBNull.Value, strUserId, drParent("FOLDERID"), drObj("FILEFOLDERNAME"), drObj("FOLDERDESC"),
                                                        drObj("SECURITYID"), drObj("PROFILEID"), drObj("AUDITID"), If(IsDBNull(drObj("AUDITINHERIT")), 0, drObj("AUDITINHERIT")), drObj("NOTES"),
                                                        If(IsDBNull(drObj("ACTUALICON")), 1, drObj("ACTUALICON")), DBNull.Value}
                    Dim arrDir As New ArrayList
                    For i As Integer = 0 To arrName.Count - 1
                        arrDir.Add(If(arrName(i).ToString = "FOLDERID", 2, 1))
                    Next
                    Dim arrOut As New ArrayList
                    objDB.storeProcedureNonQuery("NEWFOLDER", arrName, arrValue, arrDir, arrOut, Nothing, Nothing)
                    If arrOut.Count > 0 AndAlso Not IsDBNull(arrOut(0)) AndAlso arrOut(0).ToString <> "" Then
                        objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", New ArrayList From {"FILEFOLDERID", "FILEFOLDERTEMPLATEID"}, New ArrayList From {arrOut(0).ToString, strObjId})
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
