Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The audit check boxes in AUDITFLG order: character i is "1" when the event numbered i + 1
    ''' (MainModule.AuditEvent) is audited.
    ''' </summary>
    Private Function AuditBoxes() As CheckEdit()
        Return New CheckEdit() {chkSubsettings, chkView, chkAdd, chkCopy, chkRoute, chkRename, chkMove, chkCheckedin,
            chkCheckedout, chkVersion, ChkAudit, chkProfile, chkSecurity, chkChangedOwner, chkMoved2Trash, chkRestore,
            chkPerDeleted, chkExport, chkScanned, chkOverWrite, chkPrint, chkNotes, chkUndoCheckOut, chkShare,
            chkAssignFlag, chkWFInitiate, chkWFComplete, chkWFCancel, chkSharedSpace}
    End Function

    ''' <summary>Shows the security tab: the template's users and groups with their rights.</summary>
    Private Sub SetSecurityTemplate()
        Try
            grpSecurityTemplate.Visible = True
            CreateTableSecurity()
            If blnfrmEditMode Then
                Dim dr As DataRow = TemplateRow()
                txtSecurityTemplate.Text = dr("TEMPNAME").ToString
                txtSecTempDesc.Text = dr("TEMPDESC").ToString
                txtSecurityTemplate.Tag = txtSecurityTemplate.Text
                chkPreventEditSec.Checked = CBool(If(IsDBNull(dr("TEMPLOCK")), False, dr("TEMPLOCK")))
                Dim dtSec As DataTable = objDB.cmdDataTable("SELECT S.USERID, COALESCE(U.USERNAME, G.GROUPNAME) AS UNAME, S.URIGHTS FROM SECURITYTEMPLATE S " &
                    "LEFT OUTER JOIN USERMASTER U ON U.USERID = S.USERID LEFT OUTER JOIN GROUPMASTER G ON G.GROUPID = S.USERID WHERE S.SECURITYID = @TEMPLATEID",
                    New ArrayList From {"TEMPLATEID"}, New ArrayList From {strTemplateID})
                For Each drSec As DataRow In dtSec.Rows
                    Dim drRight As DataRow = dtRight.NewRow
                    drRight("GUID") = drSec("USERID").ToString.Trim
                    drRight("USER") = drSec("UNAME").ToString
                    Dim strRights As String = drSec("URIGHTS").ToString.PadRight(12, "N"c)
                    For j As Integer = 0 To 11
                        drRight(j + 2) = strRights.Substring(j, 1)
                    Next
                    dtRight.Rows.Add(drRight)
                Next
                dtRight.AcceptChanges()
            Else
                txtSecurityTemplate.Text = ""
                txtSecTempDesc.Text = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Shows the audit tab with the events the template audits.</summary>
    Private Sub SetAuditTemplate()
        Try
            grpAuditTemplate.Visible = True
            If blnfrmEditMode Then
                Dim dr As DataRow = TemplateRow()
                txtAuditTemplate.Text = dr("TEMPNAME").ToString
                txtAuditTempDesc.Text = dr("TEMPDESC").ToString
                txtAuditTemplate.Tag = txtAuditTemplate.Text
                chkPreventEditAudit.Checked = CBool(If(IsDBNull(dr("TEMPLOCK")), False, dr("TEMPLOCK")))
                Dim strFlags As String = objDB.cmdExecuteScalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @TEMPLATEID",
                    New ArrayList From {"TEMPLATEID"}, New ArrayList From {strTemplateID}, True)?.ToString
                Dim boxes As CheckEdit() = AuditBoxes()
                For i As Integer = 0 To boxes.Length - 1
                    boxes(i).Checked = strFlags IsNot Nothing AndAlso strFlags.Length > i AndAlso strFlags.Substring(i, 1) = "1"
                Next
            Else
                txtAuditTemplate.Text = ""
                txtAuditTempDesc.Text = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                System.Windows.Forms.MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Function TemplateRow() As DataRow
        dsTemplate = New DataSet
        dsTemplate.Tables.Add(objDB.cmdDataTable("SELECT * FROM TEMPLATEMASTER WHERE TEMPLATEID = @TEMPLATEID", New ArrayList From {"TEMPLATEID"}, New ArrayList From {strTemplateID}))
        Return dsTemplate.Tables(0).Rows(0)
    End Function

    Private Sub CreateTableSecurity()
        dsFileright = New DataSet
        dtRight = MakeSecurityTable()
        dsFileright.Tables.Add(dtRight)
        gdRight.DataSource = dtRight
        gvRight.PopulateColumns()
        SecurityGridSetting(gvRight)
    End Sub

    ''' <summary>The AUDITFLG string of the ticked boxes, one "1"/"0" per event.</summary>
    Private Function getAuditflags() As String
        Dim sb As New System.Text.StringBuilder
        For Each chk As CheckEdit In AuditBoxes()
            sb.Append(If(chk.Checked, "1", "0"))
        Next
        Return sb.ToString
    End Function

#Region "Save"
    Private Sub btnProfTempSave_Click(sender As Object, e As EventArgs) Handles btnProfTempSave.Click
        Try
            If Not ValidName(txtProfTemp) Then Exit Sub
            Dim drs = From dr As DataRow In dtProfile.Rows Where dr("ADD").ToString = "1" Select dr
            If drs.Count = 0 Then
                XtraMessageBox.Show(Me, Message("A260") & " " & My.Resources.Profile_Text, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            SaveTemplate("PF", txtProfTemp.Text.Trim, txtProfTempDesc.Text.Trim, chkPreventEditProfile.Checked,
                Sub(strID As String)
                    objDB.cmdExecuteNonQuery("DELETE FROM PROFILETEMPLATE WHERE PROFTEMPID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID})
                    For Each dr As DataRow In drs
                        objDB.cmdExecuteNonQuery("INSERT INTO PROFILETEMPLATE (PROFTEMPID, PROFILEID, DEFAULTPROFILE) VALUES (@ID, @PROFILEID, @DEF)",
                            New ArrayList From {"ID", "PROFILEID", "DEF"}, New ArrayList From {strID, dr("PROFILEID"), If(dr("DEFAULT").ToString = "1", 1, 0)})
                    Next
                End Sub)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnSecTempSave_Click(sender As Object, e As EventArgs) Handles btnSecTempSave.Click
        Try
            If Not ValidName(txtSecurityTemplate) Then Exit Sub
            If dtRight.Rows.Count = 0 Then
                XtraMessageBox.Show(Me, Message("A260") & " user or group.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            SaveTemplate("SE", txtSecurityTemplate.Text.Trim, txtSecTempDesc.Text.Trim, chkPreventEditSec.Checked,
                Sub(strID As String)
                    objDB.cmdExecuteNonQuery("DELETE FROM SECURITYTEMPLATE WHERE SECURITYID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID})
                    For Each dr As DataRow In dtRight.Rows
                        objDB.cmdExecuteNonQuery("INSERT INTO SECURITYTEMPLATE (SECURITYID, USERID, URIGHTS) VALUES (@ID, @USERID, @URIGHTS)",
                            New ArrayList From {"ID", "USERID", "URIGHTS"}, New ArrayList From {strID, dr("GUID"), RightsOf(dr)})
                    Next
                End Sub)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnAuditTempSave_Click(sender As Object, e As EventArgs) Handles btnAuditTempSave.Click
        Try
            If Not ValidName(txtAuditTemplate) Then Exit Sub
            Dim strFlags As String = getAuditflags()
            SaveTemplate("AT", txtAuditTemplate.Text.Trim, txtAuditTempDesc.Text.Trim, chkPreventEditAudit.Checked,
                Sub(strID As String)
                    objDB.cmdExecuteNonQuery("DELETE FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID})
                    objDB.cmdExecuteNonQuery("INSERT INTO AUDITTEMPLATE (AUDITTEMPID, AUDITFLG) VALUES (@ID, @FLG)",
                        New ArrayList From {"ID", "FLG"}, New ArrayList From {strID, strFlags})
                End Sub)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A template needs a name no other template of its kind has (message A7 otherwise).</summary>
    Private Function ValidName(ByVal txtName As TextEdit) As Boolean
        If txtName.Text.Trim = "" Then
            XtraMessageBox.Show(Me, Message("A260") & " name.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtName.Focus()
            Return False
        End If
        If DuplicateCheck() Then
            XtraMessageBox.Show(Me, txtName.Text.Trim & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtName.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the TEMPLATEMASTER row (a new id in add mode) and, in the same transaction, the
    ''' template's own rows through saveRows; LastUpdatedID tells the template list which row to
    ''' focus.
    ''' </summary>
    Private Sub SaveTemplate(ByVal strType As String, ByVal strName As String, ByVal strDesc As String, ByVal blnLock As Boolean, ByVal saveRows As Action(Of String))
        Dim blnOwnTran As Boolean = Not objDB.blnTran
        Try
            If blnOwnTran Then objDB.BeginTran()
            If blnfrmEditMode Then
                objDB.cmdExecuteNonQuery("UPDATE TEMPLATEMASTER SET TEMPNAME = @NAME, TEMPDESC = @DESC, TEMPLOCK = @LOCK WHERE TEMPLATEID = @ID",
                    New ArrayList From {"NAME", "DESC", "LOCK", "ID"}, New ArrayList From {strName, strDesc, If(blnLock, 1, 0), strTemplateID})
            Else
                ' An audit template's id is taken past every AUDITTEMPLATE id, which items' own audit
                ' settings share (from TEMPLATEMASTER alone it was AT00000001, everyone's default).
                strTemplateID = GETMAXNO(If(strType = "AT", "AUDITTEMPLATE", "TEMPLATEMASTER"), strType, 10)
                objDB.cmdExecuteNonQuery("INSERT INTO TEMPLATEMASTER (TEMPLATEID, TEMPNAME, TEMPDESC, TEMPTYPE, USERTEMPLATE, TEMPLOCK, OWNERID) VALUES (@ID, @NAME, @DESC, @TYPE, 1, @LOCK, @OWNER)",
                    New ArrayList From {"ID", "NAME", "DESC", "TYPE", "LOCK", "OWNER"}, New ArrayList From {strTemplateID, strName, strDesc, strType, If(blnLock, 1, 0), strUserId})
            End If
            saveRows(strTemplateID)
            If blnOwnTran Then objDB.CommitTran()
            LastUpdatedID = strTemplateID
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch
            If blnOwnTran Then objDB.RollbackTran()
            Throw
        End Try
    End Sub
#End Region

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click, SimpleButton2.Click, SimpleButton3.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#Region "Users and groups of a security template"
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
            If gvRight.FocusedRowHandle < 0 Then Exit Sub
            If AssignRights(Me, dtRight, gvRight.GetDataRow(gvRight.FocusedRowHandle)) Then gvRight.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Try
            If gvRight.FocusedRowHandle < 0 Then Exit Sub
            gvRight.GetDataRow(gvRight.FocusedRowHandle).Delete()
            dtRight.AcceptChanges()
            gvRight.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A click focuses the row under the mouse; edit and remove need a row.</summary>
    Private Sub gdRight_MouseUp(sender As Object, e As MouseEventArgs) Handles gdRight.MouseUp
        Try
            Dim hi = gvRight.CalcHitInfo(e.Location)
            If hi.InRow Then gvRight.FocusedRowHandle = hi.RowHandle
            cmdEdit.Enabled = gvRight.FocusedRowHandle >= 0
            cmdRemove.Enabled = gvRight.FocusedRowHandle >= 0
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Each repaint of the security group keeps edit and remove in step with the rows.</summary>
    Private Sub grpSecurityTemplate_Paint(sender As Object, e As PaintEventArgs) Handles grpSecurityTemplate.Paint
        cmdEdit.Enabled = gvRight.RowCount > 0
        cmdRemove.Enabled = gvRight.RowCount > 0
    End Sub

    ''' <summary>Draws a user icon (ids "UR...") or a group icon before the name.</summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            If e.Column.Name = "colUSER" AndAlso imgUser.Images.Count > 1 Then
                Dim rect As New RectangleF(e.Bounds.X + 18, e.Bounds.Y, e.Bounds.Width - 18, e.Bounds.Height)
                Dim intIcon As Integer = If(gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString().StartsWith("UR"), 0, 1)
                e.Graphics.DrawImage(imgUser.Images(intIcon), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rect)
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Unticking an event unticks "All"; ticking the last one ticks it (chkAll's own handler then
    ''' leaves the others as they are).
    ''' </summary>
    Private Sub chkAuditEvent_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAudit.CheckedChanged, chkAdd.CheckedChanged, chkAssignFlag.CheckedChanged,
        chkChangedOwner.CheckedChanged, chkCheckedin.CheckedChanged, chkCheckedout.CheckedChanged, chkCopy.CheckedChanged, chkExport.CheckedChanged,
        chkMove.CheckedChanged, chkMoved2Trash.CheckedChanged, chkNotes.CheckedChanged, chkOverWrite.CheckedChanged, chkPerDeleted.CheckedChanged,
        chkPrint.CheckedChanged, chkProfile.CheckedChanged, chkRename.CheckedChanged, chkRestore.CheckedChanged, chkRoute.CheckedChanged,
        chkSecurity.CheckedChanged, chkShare.CheckedChanged, chkSharedSpace.CheckedChanged, chkUndoCheckOut.CheckedChanged, chkVersion.CheckedChanged,
        chkView.CheckedChanged, chkWFCancel.CheckedChanged, chkWFComplete.CheckedChanged, chkWFInitiate.CheckedChanged
        Try
            If Not CType(sender, CheckEdit).Checked Then
                chkAll.Checked = False
            Else
                Dim hidden As New List(Of CheckEdit) From {chkSubsettings, chkScanned}
                If Not ShowShareLink Then hidden.Add(chkShare)
                If Not ShowWorkFlow Then hidden.AddRange({chkWFInitiate, chkWFComplete, chkWFCancel})
                If Not ShowSharedSpace Then hidden.Add(chkSharedSpace)
                For Each chk As CheckEdit In AuditBoxes()
                    If Not hidden.Contains(chk) AndAlso Not chk.Checked Then Exit Sub
                Next
                chkAll.Checked = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
End Class
