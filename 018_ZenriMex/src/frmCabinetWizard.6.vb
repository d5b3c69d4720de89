Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.Utils
Imports DVCommon

Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Steps"
    ''' <summary>Shows "Step n of 7" and the page's name above the wizard; Prev and Next follow the page.</summary>
    Private Sub ShowProgress(ByVal objTag As Object)
        Try
            lblProgress.Text = "  Step " & objTag.ToString & " of " & tabbctrlNew.TabPages.Count & ": <b>" & tabbctrlNew.SelectedTabPage.Text & "</b>"
            cmdPrev.Enabled = tabbctrlNew.SelectedTabPageIndex > 0
            cmdNext.Enabled = tabbctrlNew.SelectedTabPageIndex < tabbctrlNew.TabPages.Count - 1
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub tabbctrlNew_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabbctrlNew.SelectedPageChanged
        If e.Page IsNot Nothing Then ShowProgress(e.Page.Tag)
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        If tabbctrlNew.SelectedTabPageIndex < tabbctrlNew.TabPages.Count - 1 Then tabbctrlNew.SelectedTabPageIndex += 1
    End Sub

    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        If tabbctrlNew.SelectedTabPageIndex > 0 Then tabbctrlNew.SelectedTabPageIndex -= 1
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "Icons"
    Private Sub lnkChangeIcon_OpenLink(ByVal sender As Object, ByVal e As OpenLinkEventArgs) Handles lnkChangeIcon.OpenLink
        Try
            IconType = "C"
            LoadIcon()
            pnlIcon.Visible = True
            pnlIcon.BringToFront()
            layoutIcon.Focus()
            Me.AcceptButton = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.FileDetail, ex)
        End Try
    End Sub

    ''' <summary>The cabinet icons (ICONTYPE 'D') or, for the first folder's icon, the folder icons ('F').</summary>
    Private Sub LoadIcon()
        Try
            Dim dsIcn As New DataSet
            objDB.cmdDataset("SELECT * FROM ICONMASTER WHERE ICONTYPE='" & If(IconType = "F", "F", "D") & "'", dsIcn, Nothing)
            gdIcon.DataSource = dsIcn.Tables(0)
            layoutIcon.PopulateColumns(dsIcn.Tables(0))
            layoutIcon.OptionsView.ViewMode = LayoutViewMode.MultiRow
            RepoPict.PictureStoreMode = PictureStoreMode.ByteArray
            RepoPict.SizeMode = PictureSizeMode.Squeeze
            RepoPict.ShowMenu = False
            layoutIcon.OptionsSelection.MultiSelect = False
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns("ICON").ColumnEdit = RepoPict
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In layoutIcon.Columns
                If col.FieldName <> "ICON" Then col.Visible = False
            Next
            layoutIcon.CardMinSize = New Size(20, 20)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ChangeIcon()
        If layoutIcon.FocusedRowHandle < 0 Then Exit Sub
        Dim pic As PictureEdit = If(IconType = "F", PictIconFolder, PictIcon)
        pic.Properties.PictureStoreMode = PictureStoreMode.ByteArray
        pic.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
        pic.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
        pnlIcon.Visible = False
        Me.AcceptButton = cmdFinish
    End Sub

    Private Sub cmdIconOk_Click(sender As Object, e As EventArgs) Handles cmdIconOk.Click
        Try
            ChangeIcon()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdIconClose_Click(sender As Object, e As EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
        Me.AcceptButton = cmdFinish
    End Sub

    Private Sub layoutIcon_DoubleClick(sender As Object, e As EventArgs) Handles layoutIcon.DoubleClick
        Try
            ChangeIcon()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Using pen As New Pen(Color.Blue, 2)
                    e.Graphics.DrawRectangle(pen, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Adding or removing icons needs the icon right; the list is reloaded afterwards.</summary>
    Private Sub hypAddRemove_OpenLink(ByVal sender As Object, ByVal e As OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        Try
            If Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) Then
                Using frm As New FrmIcon(MainModule.enumMode.Add)
                    frm.ShowDialog(Me)
                End Using
                LoadIcon()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Profiles"
    ''' <summary>The profile grid (ADD, PROFILEID, PROFILE NAME, DESCRIPTION, DEFAULT) and the profile templates.</summary>
    Private Sub LoadProfile()
        Try
            If dtProfile.Columns.Count = 0 Then
                dtProfile.Columns.Add("ADD", GetType(String))
                dtProfile.Columns.Add("PROFILEID", GetType(String))
                dtProfile.Columns.Add("PROFILE NAME", GetType(String))
                dtProfile.Columns.Add("DESCRIPTION", GetType(String))
                dtProfile.Columns.Add("DEFAULT", GetType(String))
            End If
            gdProfile.DataSource = dtProfile
            gvProfile.PopulateColumns()
            rpiChkReq = New RepositoryItemCheckEdit With {.ValueChecked = "1", .ValueUnchecked = "0"}
            rpiDefault = New RepositoryItemCheckEdit With {.ValueChecked = "1", .ValueUnchecked = "0"}
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("ADD").ColumnEdit = rpiChkReq
            gvProfile.Columns("DEFAULT").ColumnEdit = rpiDefault
            gvProfile.Columns("PROFILEID").Visible = False
            gvProfile.Columns("ADD").Caption = My.Resources.Grid_Cap_Add
            gvProfile.Columns("PROFILE NAME").Caption = My.Resources.Profile_Text
            gvProfile.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            gvProfile.Columns("DEFAULT").Caption = My.Resources.Default_Text
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
            gvProfile.Columns("ADD").Width = 40
            gvProfile.Columns("DEFAULT").Width = 55
            gvProfile.OptionsView.ShowGroupPanel = False
            ProfileData(False)
            FillTemplateLookup(lkupProfieTemplate, "PF")
            FillTemplateLookup(lkupSecurityTemplate, "SE")
            FillTemplateLookup(lkupAuditTemplate, "AT")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every profile, with the General profile added and default; given a profile template, its
    ''' profiles (and its default) instead.
    ''' </summary>
    Private Sub ProfileData(ByVal blnProfileTemplate As Boolean)
        Try
            dtProfile.Rows.Clear()
            Dim dtTemp As DataTable = Nothing
            If blnProfileTemplate Then
                dtTemp = objDB.cmdDataTable("SELECT PROFILEID, DEFAULTPROFILE FROM PROFILETEMPLATE WHERE PROFTEMPID = @ID",
                    New ArrayList From {"ID"}, New ArrayList From {If(lkupProfieTemplate.EditValue, "").ToString})
            End If
            For Each dr As DataRow In objDB.cmdDataTable("SELECT PROFILEID, PROFILENAME, PROFILEDESC FROM PROFILE ORDER BY PROFILENAME").Rows
                Dim blnAdd As Boolean, blnDefault As Boolean
                If dtTemp Is Nothing Then
                    blnAdd = dr("PROFILENAME").ToString = My.Resources.General_Profile
                    blnDefault = blnAdd
                Else
                    Dim drT() As DataRow = dtTemp.Select("PROFILEID='" & dr("PROFILEID").ToString.Replace("'", "''") & "'")
                    blnAdd = drT.Length > 0
                    blnDefault = blnAdd AndAlso CBool(drT(0)("DEFAULTPROFILE"))
                End If
                dtProfile.Rows.Add(If(blnAdd, "1", "0"), dr("PROFILEID"), dr("PROFILENAME"), dr("PROFILEDESC"), If(blnDefault, "1", "0"))
            Next
            dtProfile.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub FillTemplateLookup(ByVal lkup As LookUpEdit, ByVal strType As String)
        Dim dt As DataTable = objDB.cmdDataTable("SELECT TEMPLATEID, TEMPNAME FROM TEMPLATEMASTER WHERE TEMPTYPE = @TYPE AND (USERTEMPLATE = 1 OR TEMPLATEID = 'AT00000000') ORDER BY TEMPNAME",
            New ArrayList From {"TYPE"}, New ArrayList From {strType})
        lkup.Properties.Columns.Clear()
        lkup.Properties.DataSource = dt
        lkup.Properties.DisplayMember = "TEMPNAME"
        lkup.Properties.ValueMember = "TEMPLATEID"
        lkup.Properties.Columns.Add(New LookUpColumnInfo("TEMPNAME", My.Resources.Cap_Name))
        lkup.EditValue = ""
    End Sub

    Private Sub chkFromTempProfile_CheckedChanged(sender As Object, e As EventArgs) Handles chkFromTempProfile.CheckedChanged
        lkupProfieTemplate.Enabled = chkFromTempProfile.Checked
        gvProfile.OptionsBehavior.Editable = Not chkFromTempProfile.Checked
        cmdNewProfile.Enabled = Not chkFromTempProfile.Checked
        ProfileData(chkFromTempProfile.Checked AndAlso If(lkupProfieTemplate.EditValue, "").ToString <> "")
    End Sub

    Private Sub lkupProfieTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupProfieTemplate.EditValueChanged, lkupProfieTemplate.Closed
        If chkFromTempProfile.Checked Then ProfileData(If(lkupProfieTemplate.EditValue, "").ToString <> "")
    End Sub

    ''' <summary>Profiles taken from a template show grey: they are read only.</summary>
    Private Sub gvProfile_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvProfile.RowCellStyle
        If chkFromTempProfile.Checked Then e.Appearance.ForeColor = SystemColors.GrayText
    End Sub

    Private Sub rpiChkReq_QueryCheckStateByValue(ByVal sender As Object, ByVal e As QueryCheckStateByValueEventArgs) Handles rpiChkReq.QueryCheckStateByValue
        Select Case If(e.Value, "").ToString
            Case "True", "Yes", "1"
                e.CheckState = CheckState.Checked
            Case Else
                e.CheckState = CheckState.Unchecked
        End Select
        e.Handled = True
    End Sub

    ''' <summary>Unticking a profile also clears its default; the first ticked profile becomes default when none is.</summary>
    Private Sub rpiChkReq_QueryValueByCheckState(ByVal sender As Object, ByVal e As QueryValueByCheckStateEventArgs) Handles rpiChkReq.QueryValueByCheckState
        e.Value = If(e.CheckState = CheckState.Checked, "1", "0")
        e.Handled = True
        Dim row As Integer = gvProfile.FocusedRowHandle
        If e.CheckState <> CheckState.Checked Then gvProfile.SetRowCellValue(row, "DEFAULT", "0")
        Dim blnDefault As Boolean = False
        For i As Integer = 0 To gvProfile.RowCount - 1
            If gvProfile.GetRowCellValue(i, "DEFAULT").ToString = "1" Then blnDefault = True
        Next
        If Not blnDefault AndAlso e.CheckState = CheckState.Checked Then gvProfile.SetRowCellValue(row, "DEFAULT", "1")
    End Sub

    ''' <summary>One default profile: ticking Default ticks Add and clears the other defaults.</summary>
    Private Sub rpiDefault_CheckStateChanged(sender As Object, e As EventArgs) Handles rpiDefault.CheckStateChanged
        Try
            Dim row As Integer = gvProfile.FocusedRowHandle
            If CType(sender, CheckEdit).Checked Then
                For i As Integer = 0 To gvProfile.RowCount - 1
                    If i <> row Then gvProfile.SetRowCellValue(i, "DEFAULT", "0")
                Next
                gvProfile.SetRowCellValue(row, "ADD", "1")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Security"
    Private Sub CreateTableSecurity()
        dtRight = MakeSecurityTable()
        dsFileright = New DataSet
        dsFileright.Tables.Add(dtRight)
        gdRight.DataSource = dtRight
        gvRight.PopulateColumns()
        SecurityGridSetting(gvRight)
    End Sub

    ''' <summary>A new cabinet starts with the administrators and its creator holding every right.</summary>
    Private Sub DefaultRightAssign()
        Try
            dtRight.Rows.Clear()
            Dim strAll As String = New String("Y"c, 12)
            Dim strAdmins As String = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID = 'GR0001'", False).ToString
            AddRightRow("GR0001", strAdmins, strAll)
            If strUserId <> "" Then AddRightRow(strUserId, strUserName, strAll)
            dtRight.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub AddRightRow(ByVal strID As String, ByVal strName As String, ByVal strRights As String)
        Dim dr As DataRow = dtRight.NewRow
        dr("GUID") = strID.Trim
        dr("USER") = strName
        strRights = strRights.PadRight(12, "N"c)
        For j As Integer = 0 To 11
            dr(j + 2) = strRights.Substring(j, 1)
        Next
        dtRight.Rows.Add(dr)
    End Sub

    Private Sub chkFromTempSec_CheckedChanged(sender As Object, e As EventArgs) Handles chkFromTempSec.CheckedChanged
        lkupSecurityTemplate.Enabled = chkFromTempSec.Checked
        cmdAdd.Enabled = Not chkFromTempSec.Checked
        cmdEdit.Enabled = Not chkFromTempSec.Checked
        cmdRemove.Enabled = Not chkFromTempSec.Checked
        gvRight.OptionsBehavior.Editable = Not chkFromTempSec.Checked
        If chkFromTempSec.Checked Then
            lkupSecurityTemplate_EditValueChanged(sender, e)
        Else
            DefaultRightAssign()
        End If
    End Sub

    ''' <summary>The template's users and groups are shown as the rights the cabinet will get.</summary>
    Private Sub lkupSecurityTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupSecurityTemplate.EditValueChanged, lkupSecurityTemplate.Closed
        Try
            If Not chkFromTempSec.Checked Then Exit Sub
            dtRight.Rows.Clear()
            Dim dt As DataTable = objDB.cmdDataTable("SELECT S.USERID, COALESCE(U.USERNAME, G.GROUPNAME) AS UNAME, S.URIGHTS FROM SECURITYTEMPLATE S " &
                "LEFT OUTER JOIN USERMASTER U ON U.USERID = S.USERID LEFT OUTER JOIN GROUPMASTER G ON G.GROUPID = S.USERID WHERE S.SECURITYID = @ID",
                New ArrayList From {"ID"}, New ArrayList From {If(lkupSecurityTemplate.EditValue, "").ToString})
            For Each dr As DataRow In dt.Rows
                AddRightRow(dr("USERID").ToString, dr("UNAME").ToString, dr("URIGHTS").ToString)
            Next
            dtRight.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Try
            If AssignRights(Me, dtRight) Then gvRight.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        Try
            If gvRight.FocusedRowHandle >= 0 AndAlso AssignRights(Me, dtRight, gvRight.GetDataRow(gvRight.FocusedRowHandle)) Then gvRight.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The administrators' group cannot be taken off a cabinet.</summary>
    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Try
            If gvRight.FocusedRowHandle < 0 Then Exit Sub
            Dim dr As DataRow = gvRight.GetDataRow(gvRight.FocusedRowHandle)
            If dr("GUID").ToString = "GR0001" Then Exit Sub
            dr.Delete()
            dtRight.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gdRight_MouseUp(sender As Object, e As MouseEventArgs) Handles gdRight.MouseUp
        Try
            Dim hi = gvRight.CalcHitInfo(e.Location)
            If hi.InRow Then gvRight.FocusedRowHandle = hi.RowHandle
            cmdEdit.Enabled = Not chkFromTempSec.Checked AndAlso gvRight.FocusedRowHandle >= 0
            cmdRemove.Enabled = cmdEdit.Enabled
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            If e.Column.Name = "colUSER" AndAlso imgUser.Images.Count > 1 Then
                Dim intIcon As Integer = If(gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString.StartsWith("UR"), 0, 1)
                e.Graphics.DrawImage(imgUser.Images(intIcon), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, New RectangleF(e.Bounds.X + 18, e.Bounds.Y, e.Bounds.Width - 18, e.Bounds.Height))
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Audit"
    ''' <summary>The audit check boxes in AUDITFLG order (character i is event i + 1 of MainModule.AuditEvent).</summary>
    Private Function AuditBoxes() As CheckEdit()
        Return New CheckEdit() {chkSubsettings, chkView, chkAdd, chkCopy, chkRoute, chkRename, chkMove, chkCheckedin,
            chkCheckedout, chkVersion, ChkAudit, chkProfile, chkSecurity, chkChangedOwner, chkMoved2Trash, chkRestore,
            chkPerDeleted, chkExport, chkScanned, chkOverWrite, chkPrint, chkNotes, chkUndoCheckOut, chkShare,
            chkAssignFlag, chkWFInitiate, chkWFComplete, chkWFCancel, chkSharedSpace}
    End Function

    ''' <summary>The same order for the e-mail alert boxes.</summary>
    Private Function AlertBoxes() As CheckEdit()
        Return New CheckEdit() {chkSubsettingsE, chkViewE, chkAddE, chkCopyE, chkRouteE, chkRenameE, chkMoveE, chkCheckedInE,
            chkCheckedoutE, chkVersionE, chkAuditE, chkProfileE, chkSecurityE, chkChangedOwnerE, chkMoved2TrashE, chkRestoreE,
            chkPerDeletedE, chkExportE, chkScannedE, chkOverwriteE, chkPrintE, chkNotesE, chkUndoCheckoutE, chkShareE,
            chkAssignFlagE, chkWFInitiateE, chkWFCompleteE, chkWFCancelE, chkSharedSpaceE}
    End Function

    Private Shared Function Flags(ByVal boxes As CheckEdit()) As String
        Dim sb As New System.Text.StringBuilder
        For Each chk As CheckEdit In boxes
            sb.Append(If(chk.Checked, "1", "0"))
        Next
        Return sb.ToString
    End Function

    Private Function getAuditflags() As String
        Return Flags(AuditBoxes())
    End Function

    Private Function getEmailAlertflags() As String
        Return Flags(AlertBoxes())
    End Function

    ''' <summary>The events of the boxes that a disabled feature hides do not count for "All".</summary>
    Private Function Counted(ByVal boxes As CheckEdit()) As List(Of CheckEdit)
        Dim lst As New List(Of CheckEdit)(boxes)
        lst.RemoveAt(0)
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

    Private blnSettingAll As Boolean

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged, chkAllE.CheckedChanged
        If blnSettingAll Then Exit Sub
        Dim chkAllBox As CheckEdit = CType(sender, CheckEdit)
        Dim lst As List(Of CheckEdit) = Counted(If(chkAllBox Is chkAll, AuditBoxes(), AlertBoxes()))
        ' Unticking "All" clears the events only when all of them were ticked (not when an event's own untick cleared it).
        If Not chkAllBox.Checked AndAlso lst.Any(Function(c) Not c.Checked) Then Exit Sub
        blnSettingAll = True
        For Each chk As CheckEdit In lst
            chk.Checked = chkAllBox.Checked
        Next
        blnSettingAll = False
        AuditAlertChanged()
    End Sub

    Private Sub chkEvent_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAudit.CheckedChanged, chkAdd.CheckedChanged, chkAssignFlag.CheckedChanged,
        chkChangedOwner.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkCopy.CheckedChanged, chkExport.CheckedChanged,
        chkMove.CheckedChanged, chkMoved2Trash.CheckedChanged, chkNotes.CheckedChanged, chkOverWrite.CheckedChanged, chkPerDeleted.CheckedChanged,
        chkPrint.CheckedChanged, chkProfile.CheckedChanged, chkRename.CheckedChanged, chkRestore.CheckedChanged, chkRoute.CheckedChanged,
        chkSecurity.CheckedChanged, chkShare.CheckedChanged, chkSharedSpace.CheckedChanged, chkUndoCheckOut.CheckedChanged, chkVersion.CheckedChanged,
        chkView.CheckedChanged, chkWFCancel.CheckedChanged, chkWFComplete.CheckedChanged, chkWFInitiate.CheckedChanged,
        chkAddE.CheckedChanged, chkAssignFlagE.CheckedChanged, chkAuditE.CheckedChanged, chkChangedOwnerE.CheckedChanged, chkCheckedInE.CheckedChanged,
        chkCheckedoutE.CheckedChanged, chkCopyE.CheckedChanged, chkExportE.CheckedChanged, chkMoveE.CheckedChanged, chkMoved2TrashE.CheckedChanged,
        chkNotesE.CheckedChanged, chkOverwriteE.CheckedChanged, chkPerDeletedE.CheckedChanged, chkPrintE.CheckedChanged, chkProfileE.CheckedChanged,
        chkRenameE.CheckedChanged, chkRestoreE.CheckedChanged, chkRouteE.CheckedChanged, chkSecurityE.CheckedChanged, chkShareE.CheckedChanged,
        chkSharedSpaceE.CheckedChanged, chkUndoCheckoutE.CheckedChanged, chkVersionE.CheckedChanged, chkViewE.CheckedChanged,
        chkWFCancelE.CheckedChanged, chkWFCompleteE.CheckedChanged, chkWFInitiateE.CheckedChanged
        If blnSettingAll Then Exit Sub
        Dim blnAlert As Boolean = Array.IndexOf(AlertBoxes(), sender) >= 0
        Dim chkAllBox As CheckEdit = If(blnAlert, chkAllE, chkAll)
        blnSettingAll = True
        chkAllBox.Checked = Counted(If(blnAlert, AlertBoxes(), AuditBoxes())).All(Function(c) c.Checked)
        blnSettingAll = False
        AuditAlertChanged()
    End Sub

    ''' <summary>Whether any event is audited, and the alert fields follow whether any alert event is ticked.</summary>
    Private Sub AuditAlertChanged()
        blnAuditSettingCheck = Counted(AuditBoxes()).Any(Function(c) c.Checked)
        RefreshEmailAlertFlags()
    End Sub

    Private Sub RefreshEmailAlertFlags()
        blnEmailAlertSettingCheck = Counted(AlertBoxes()).Any(Function(c) c.Checked)
        txtEmailAlertName.Enabled = blnEmailAlertSettingCheck
        txtUserEmail.Enabled = blnEmailAlertSettingCheck
        cmbNotifyType.Enabled = blnEmailAlertSettingCheck
        cmbAlertTime.Enabled = blnEmailAlertSettingCheck AndAlso cmbNotifyType.SelectedIndex > 0
        cmbDay.Enabled = blnEmailAlertSettingCheck AndAlso cmbNotifyType.SelectedIndex > 1
    End Sub

    Private Sub chkFromTempAudit_CheckedChanged(sender As Object, e As EventArgs) Handles chkFromTempAudit.CheckedChanged
        lkupAuditTemplate.Enabled = chkFromTempAudit.Checked
        For Each chk As CheckEdit In AuditBoxes()
            chk.Enabled = Not chkFromTempAudit.Checked
        Next
        chkAll.Enabled = Not chkFromTempAudit.Checked
        If chkFromTempAudit.Checked Then lkupAuditTemplate_EditValueChanged(sender, e)
    End Sub

    ''' <summary>The template's audited events are ticked so the user sees what the cabinet will audit.</summary>
    Private Sub lkupAuditTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupAuditTemplate.EditValueChanged, lkupAuditTemplate.Closed
        Try
            If Not chkFromTempAudit.Checked Then Exit Sub
            Dim strFlags As String = If(objDB.cmdExecuteScalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID",
                New ArrayList From {"ID"}, New ArrayList From {If(lkupAuditTemplate.EditValue, "").ToString}, True), "").ToString
            blnSettingAll = True
            Dim boxes As CheckEdit() = AuditBoxes()
            For i As Integer = 1 To boxes.Length - 1
                boxes(i).Checked = strFlags.Length > i AndAlso strFlags.Substring(i, 1) = "1"
            Next
            chkAll.Checked = Counted(boxes).All(Function(c) c.Checked)
            blnSettingAll = False
            AuditAlertChanged()
        Catch ex As Exception
            blnSettingAll = False
            WriteLog(ex.ToString)
        End Try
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
        RefreshEmailAlertFlags()
    End Sub
#End Region

#Region "Display columns"
    ''' <summary>
    ''' Fills the column chooser: the indexes (PROPERTIES) and the document columns (DC0001...) that
    ''' can be shown, and the chosen list (PROPERTYID, NAME, ORDERID), empty at first.
    ''' </summary>
    Private Sub FillFields()
        Try
            dsAvailProp = New DataSet
            dsAvailProp.Tables.Add(objDB.cmdDataTable("SELECT PROPERTYID, PROPERTYNAME FROM PROPERTIES ORDER BY PROPERTYNAME"))
            gdAvailProp.DataSource = dsAvailProp.Tables(0)
            gvAvailProp.PopulateColumns()
            gvAvailProp.Columns("PROPERTYID").Visible = False
            gvAvailProp.Columns("PROPERTYNAME").Caption = My.Resources.Index
            dsDefProp = New DataSet
            Dim dtDef As New DataTable("DEFCOL")
            dtDef.Columns.Add("PROPERTYID", GetType(String))
            dtDef.Columns.Add("PROPERTYNAME", GetType(String))
            dtDef.Columns.Add("ORDERID", GetType(Integer))
            Dim names As String() = {My.Resources.clsGrid_Cap_FDesc, My.Resources.clsGrid_Cap_DisplaySize, My.Resources.clsGrid_Cap_Version,
                My.Resources.clsGrid_Cap_OutBy, My.Resources.clsGrid_Cap_PageCount, My.Resources.clsGrid_Cap_ModifiedDt, My.Resources.clsGrid_Cap_CreatedDt,
                My.Resources.clsGrid_Cap_AccessedDt, Nothing, My.Resources.clsGrid_Cap_DocID, My.Resources.clsGrid_Cap_DocID_custom,
                My.Resources.clsGrid_Cap_DocStatus, My.Resources.clsGrid_Cap_Owner}
            For i As Integer = 0 To names.Length - 1
                If names(i) IsNot Nothing Then dtDef.Rows.Add("DC" & (i + 1).ToString("0000"), names(i), dtDef.Rows.Count + 1)
            Next
            dsDefProp.Tables.Add(dtDef)
            gdDefCol.DataSource = dtDef
            gvDefCol.Columns.Clear()
            gvDefCol.PopulateColumns()
            gvDefCol.Columns("PROPERTYID").Visible = False
            gvDefCol.Columns("ORDERID").Visible = False
            gvDefCol.Columns("PROPERTYNAME").Caption = My.Resources.Columns_Document
            dsAssgProp = New DataSet
            Dim dtAssg As New DataTable
            dtAssg.Columns.Add("PROPERTYID", GetType(String))
            dtAssg.Columns.Add("PROPERTYNAME", GetType(String))
            dtAssg.Columns.Add("ORDERID", GetType(Integer))
            dsAssgProp.Tables.Add(dtAssg)
            gdAssgProp.DataSource = dtAssg
            gvAssgProp.PopulateColumns()
            gvAssgProp.Columns("PROPERTYID").Visible = False
            gvAssgProp.Columns("ORDERID").Visible = False
            gvAssgProp.Columns("PROPERTYNAME").Caption = My.Resources.Columns_Shown
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The column chooser works only when the cabinet's own display columns are wanted.</summary>
    Private Sub CustomizeFields(ByVal blnEnable As Boolean)
        gdAvailProp.Enabled = blnEnable
        gdDefCol.Enabled = blnEnable
        gdAssgProp.Enabled = blnEnable
        cmdAddProperty.Enabled = blnEnable
        cmdRemoveProperty.Enabled = blnEnable
        cmdUp.Enabled = blnEnable
        cmdDown.Enabled = blnEnable
    End Sub

    Private Sub ChkPropertyDisplay_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        CustomizeFields(ChkPropertyDisplay.Checked)
    End Sub

    Private Sub gdAvailProp_Click(sender As Object, e As EventArgs) Handles gdAvailProp.Click
        blnDC = False
        blnDP = True
    End Sub

    Private Sub gdDefCol_Click(sender As Object, e As EventArgs) Handles gdDefCol.Click
        blnDC = True
        blnDP = False
    End Sub

    ''' <summary>Moves the index or document column last clicked into the chosen list, at its end.</summary>
    Private Sub cmdAddProperty_Click(sender As Object, e As EventArgs) Handles cmdAddProperty.Click
        Try
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = If(blnDC, gvDefCol, gvAvailProp)
            If Not (blnDC OrElse blnDP) OrElse gv.FocusedRowHandle < 0 Then Exit Sub
            Dim drFrom As DataRow = gv.GetDataRow(gv.FocusedRowHandle)
            Dim dtAssg As DataTable = dsAssgProp.Tables(0)
            dtAssg.Rows.Add(drFrom("PROPERTYID"), drFrom("PROPERTYNAME"), dtAssg.Rows.Count + 1)
            drFrom.Table.Rows.Remove(drFrom)
            gvAssgProp.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Gives a chosen column back to its list (indexes "PR...", document columns "DC...").</summary>
    Private Sub cmdRemoveProperty_Click(sender As Object, e As EventArgs) Handles cmdRemoveProperty.Click
        Try
            If gvAssgProp.FocusedRowHandle < 0 Then Exit Sub
            Dim dr As DataRow = gvAssgProp.GetDataRow(gvAssgProp.FocusedRowHandle)
            If dr("PROPERTYID").ToString.StartsWith("DC") Then
                dsDefProp.Tables(0).Rows.Add(dr("PROPERTYID"), dr("PROPERTYNAME"), dsDefProp.Tables(0).Rows.Count + 1)
            Else
                dsAvailProp.Tables(0).Rows.Add(dr("PROPERTYID"), dr("PROPERTYNAME"))
            End If
            dsAssgProp.Tables(0).Rows.Remove(dr)
            Renumber()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        MoveAssigned(-1)
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        MoveAssigned(1)
    End Sub

    Private Sub MoveAssigned(ByVal intStep As Integer)
        Try
            Dim intRow As Integer = gvAssgProp.FocusedRowHandle
            Dim dt As DataTable = dsAssgProp.Tables(0)
            If intRow < 0 OrElse intRow + intStep < 0 OrElse intRow + intStep >= dt.Rows.Count Then Exit Sub
            Dim values As Object() = dt.Rows(intRow).ItemArray
            dt.Rows(intRow).ItemArray = dt.Rows(intRow + intStep).ItemArray
            dt.Rows(intRow + intStep).ItemArray = values
            Renumber()
            gvAssgProp.FocusedRowHandle = intRow + intStep
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub Renumber()
        For i As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
            dsAssgProp.Tables(0).Rows(i)("ORDERID") = i + 1
        Next
        gvAssgProp.RefreshData()
    End Sub
#End Region

#Region "Sections"
    Private Sub cmdAddSection_Click(sender As Object, e As EventArgs) Handles cmdAddSection.Click
        Try
            If Not Applicationright(APPRIGHT.CREATESECTIONS) Then
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Using dlg As New frmSection("", "", 0, CurrentColorIndex, dtSection)
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    Dim nRow As DataRow = dtSection.NewRow
                    nRow("SECTIONNAME") = dlg.txtSection.Text.Trim
                    nRow("SECTIONDESC") = dlg.txtSectionDesc.Text.Trim
                    nRow("COLOR") = ""
                    nRow("COLORNO") = dlg.colorSection.EditValue
                    nRow("ORDERINDEX") = dtSection.Rows.Count + 1
                    nRow("DEFAULTSECTION") = If(dtSection.Rows.Count = 0, "1", "0")
                    dtSection.Rows.Add(nRow)
                    dtSection.AcceptChanges()
                    CurrentColorIndex = CShort(dtSection.Rows.Count)
                    SectionButtonEnableDisable()
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdRemoveSection_Click(sender As Object, e As EventArgs) Handles cmdRemoveSection.Click
        Try
            If gvSection.FocusedRowHandle < 0 Then Exit Sub
            dtSection.Rows.RemoveAt(gvSection.FocusedRowHandle)
            dtSection.AcceptChanges()
            SectionButtonEnableDisable()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdRemAllSec_Click(sender As Object, e As EventArgs) Handles cmdRemAllSec.Click
        dtSection.Rows.Clear()
        CurrentColorIndex = 0
        SectionButtonEnableDisable()
    End Sub
#End Region
#Region "Folder template"
    ''' <summary>
    ''' The cabinet's folders are made from the chosen folder template: its icon can be set then,
    ''' and without a template it is cleared.
    ''' </summary>
    Private Sub lkupFolderTemplate_EditValueChanged(sender As Object, e As EventArgs) Handles lkupFolderTemplate.EditValueChanged
        Dim blnTemplate As Boolean = If(lkupFolderTemplate.EditValue, "").ToString <> ""
        lnkChangeIconFolder.Enabled = blnTemplate
        hylClearIcon.Enabled = blnTemplate
        If Not blnTemplate Then
            PictIconFolder.Image = Nothing
            PictIconFolder.Tag = ""
        End If
    End Sub
#End Region

End Class
