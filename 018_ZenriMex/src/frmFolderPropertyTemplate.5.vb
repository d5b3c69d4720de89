Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>Prepares the profile grid and fills the folder templates, the first tab.</summary>
    Private Sub FillTemplate()
        Try
            CreateProfileTable()
            FillFolderTemplates()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>Shows the tab of one kind of template and fills its list.</summary>
    Private Sub FillOtherTemplate(ByVal kind As OtherTemplate)
        Try
            Select Case kind
                Case OtherTemplate.Folder
                    tbTemplate.SelectedTabPage = tbpFolder
                    FillFolderTemplates()
                Case OtherTemplate.Profile
                    tbTemplate.SelectedTabPage = tbpProfile
                    FillTemplateList(GrdProfileTemplate, gvProfileTemplate, "PF")
                    ProfileData(True)
                Case OtherTemplate.Security
                    tbTemplate.SelectedTabPage = tbpSecurity
                    FillTemplateList(grdSecruityTemplate, gvSecurityTemplate, "SE")
                    FillUserGropup()
                Case OtherTemplate.Audit
                    tbTemplate.SelectedTabPage = tbpAudit
                    FillTemplateList(grdAuditTemplate, gvAuditTemplate, "AT")
                    ClearAuditTrail()
                    AuditTrailData(True)
                Case OtherTemplate.File
                    tbTemplate.SelectedTabPage = tbpFile
                    grdFileTemplate.DataSource = objDB.cmdDataTable("SELECT TEMPLATEID, TEMPLATENAME, TEMPDESCRIPTION, ALLOWEDIT, OWNERID FROM FILETEMPLATEMASTER ORDER BY TEMPLATENAME")
                    ListColumns(grvFileTemplate, "TEMPLATENAME", "TEMPDESCRIPTION")
                Case OtherTemplate.Email
                    tbTemplate.SelectedTabPage = tbpEmail
                    FillEmailTemplates()
            End Select
            CurSelection = kind
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub FillFolderTemplates()
        gdFolderTemplate.DataSource = objDB.cmdDataTable("SELECT TEMPLATEID, TEMPLATENAME, TEMPDESCRIPTION, ALLOWEDIT, OWNERID FROM FOLDERTEMPLATEMASTER ORDER BY TEMPLATENAME")
        ListColumns(gvFolderTemplate, "TEMPLATENAME", "TEMPDESCRIPTION")
    End Sub

    ''' <summary>The user templates of one TEMPTYPE (PF, SE or AT); TEMPLOCK is what ALLOWEDIT means there.</summary>
    Private Sub FillTemplateList(ByVal gd As DevExpress.XtraGrid.GridControl, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strType As String)
        gd.DataSource = objDB.cmdDataTable("SELECT TEMPLATEID, TEMPNAME, TEMPDESC, TEMPLOCK AS ALLOWEDIT, OWNERID FROM TEMPLATEMASTER WHERE TEMPTYPE = @TYPE AND USERTEMPLATE = 1 ORDER BY TEMPNAME",
            New ArrayList From {"TYPE"}, New ArrayList From {strType})
        ListColumns(gv, "TEMPNAME", "TEMPDESC")
    End Sub

    ''' <summary>Shows only the name and the description of a template list.</summary>
    Private Sub ListColumns(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strName As String, ByVal strDesc As String)
        If gv.Columns.Count = 0 Then gv.PopulateColumns()
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            col.Visible = col.FieldName = strName OrElse col.FieldName = strDesc
        Next
        gv.Columns(strName).Caption = My.Resources.Cap_Name
        gv.Columns(strName).VisibleIndex = 0
        gv.Columns(strDesc).Caption = My.Resources.clsGrid_Cap_FDesc
        gv.Columns(strDesc).VisibleIndex = 1
    End Sub

    Private Sub gvProfileTemplate_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvProfileTemplate.FocusedRowChanged
        Try
            ProfileData(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

#Region "Template kinds"
    Private Sub cmdFolderTemplate_Click(sender As Object, e As EventArgs) Handles cmdFolderTemplate.Click
        FillOtherTemplate(OtherTemplate.Folder)
    End Sub

    Private Sub cmdProfileTemplate_Click(sender As Object, e As EventArgs) Handles cmdProfileTemplate.Click
        FillOtherTemplate(OtherTemplate.Profile)
    End Sub

    Private Sub cmdSecurityTemplate_Click(sender As Object, e As EventArgs) Handles cmdSecurityTemplate.Click
        FillOtherTemplate(OtherTemplate.Security)
    End Sub

    Private Sub cmdAuditTemplate_Click(sender As Object, e As EventArgs) Handles cmdAuditTemplate.Click
        FillOtherTemplate(OtherTemplate.Audit)
    End Sub

    Private Sub btnFileTemplate_Click(sender As Object, e As EventArgs) Handles btnFileTemplate.Click
        FillOtherTemplate(OtherTemplate.File)
    End Sub
#End Region

#Region "New, edit and delete"
    Private Sub cmdNewFolderTemp_Click(sender As Object, e As EventArgs) Handles cmdNewFolderTemp.Click
        Try
            If Not CanEdit(False, "") Then Exit Sub
            Using frm As New frmNewFolderTemplate(True)
                If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Refill(OtherTemplate.Folder, gvFolderTemplate)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdEditFolderTemp_Click(sender As Object, e As EventArgs) Handles cmdEditFolderTemp.Click
        Try
            Dim strID As String = EditableID(gvFolderTemplate)
            If strID Is Nothing Then Exit Sub
            Using frm As New frmNewFolderTemplate(False, strID)
                If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Refill(OtherTemplate.Folder, gvFolderTemplate)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDelFolderTemp_Click(sender As Object, e As EventArgs) Handles cmdDelFolderTemp.Click
        Try
            Dim strID As String = EditableID(gvFolderTemplate)
            If strID Is Nothing OrElse Not ConfirmDelete(gvFolderTemplate, "TEMPLATENAME") Then Exit Sub
            DeleteRows(strID, "DELETE FROM FOLDERTEMPLATESTRUCTURE WHERE FTID = @ID", "DELETE FROM FOLDERTEMPLATEMASTER WHERE TEMPLATEID = @ID")
            FillOtherTemplate(OtherTemplate.Folder)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdNewProfTemp_Click(sender As Object, e As EventArgs) Handles cmdNewProfTemp.Click
        EditPropertyTemplate(OtherTemplate.Profile, gvProfileTemplate, "PROFILETEMPLATE", False)
    End Sub

    Private Sub cmdEditProfTemp_Click(sender As Object, e As EventArgs) Handles cmdEditProfTemp.Click
        EditPropertyTemplate(OtherTemplate.Profile, gvProfileTemplate, "PROFILETEMPLATE", True)
    End Sub

    Private Sub cmdDelProfTemp_Click(sender As Object, e As EventArgs) Handles cmdDelProfTemp.Click
        DeletePropertyTemplate(OtherTemplate.Profile, gvProfileTemplate, "DELETE FROM PROFILETEMPLATE WHERE PROFTEMPID = @ID")
    End Sub

    Private Sub cmdNewSecTemp_Click(sender As Object, e As EventArgs) Handles cmdNewSecTemp.Click
        EditPropertyTemplate(OtherTemplate.Security, gvSecurityTemplate, "SECURITYTEMPLATE", False)
    End Sub

    Private Sub cmdEditSecTemp_Click(sender As Object, e As EventArgs) Handles cmdEditSecTemp.Click
        EditPropertyTemplate(OtherTemplate.Security, gvSecurityTemplate, "SECURITYTEMPLATE", True)
    End Sub

    Private Sub cmdDelSecTemp_Click(sender As Object, e As EventArgs) Handles cmdDelSecTemp.Click
        DeletePropertyTemplate(OtherTemplate.Security, gvSecurityTemplate, "DELETE FROM SECURITYTEMPLATE WHERE SECURITYID = @ID")
    End Sub

    Private Sub cmdNewAuditTemp_Click(sender As Object, e As EventArgs) Handles cmdNewAuditTemp.Click
        EditPropertyTemplate(OtherTemplate.Audit, gvAuditTemplate, "AUDITTEMPLATE", False)
    End Sub

    Private Sub cmdEditAuditTemp_Click(sender As Object, e As EventArgs) Handles cmdEditAuditTemp.Click
        EditPropertyTemplate(OtherTemplate.Audit, gvAuditTemplate, "AUDITTEMPLATE", True)
    End Sub

    Private Sub cmdDelAuditTemp_Click(sender As Object, e As EventArgs) Handles cmdDelAuditTemp.Click
        DeletePropertyTemplate(OtherTemplate.Audit, gvAuditTemplate, "DELETE FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID")
    End Sub

    ''' <summary>Opens frmEditPropertyTemplate for a new template or the focused one and refills the list after OK.</summary>
    Private Sub EditPropertyTemplate(ByVal kind As OtherTemplate, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strType As String, ByVal blnEdit As Boolean)
        Try
            Dim strID As String = Nothing
            If blnEdit Then
                strID = EditableID(gv)
                If strID Is Nothing Then Exit Sub
            ElseIf Not CanEdit(False, "") Then
                Exit Sub
            End If
            Using frm As New frmEditPropertyTemplate(strType, blnEdit, strID)
                If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Refill(kind, gv)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DeletePropertyTemplate(ByVal kind As OtherTemplate, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strDeleteRows As String)
        Try
            Dim strID As String = EditableID(gv)
            If strID Is Nothing OrElse Not ConfirmDelete(gv, "TEMPNAME") Then Exit Sub
            DeleteRows(strID, strDeleteRows, "DELETE FROM TEMPLATEMASTER WHERE TEMPLATEID = @ID")
            FillOtherTemplate(kind)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The focused template's id when the user may change it (CanEdit), else Nothing.</summary>
    Private Function EditableID(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView) As String
        If gv.FocusedRowHandle < 0 Then Return Nothing
        Dim objAllow As Object = gv.GetRowCellValue(gv.FocusedRowHandle, "ALLOWEDIT")
        Dim blnLocked As Boolean = objAllow IsNot Nothing AndAlso Not IsDBNull(objAllow) AndAlso (objAllow.ToString = "T" OrElse objAllow.ToString = "1" OrElse objAllow.ToString.ToUpper = "TRUE")
        If Not CanEdit(blnLocked, gv.GetRowCellValue(gv.FocusedRowHandle, "OWNERID").ToString.Trim) Then Return Nothing
        Return gv.GetRowCellValue(gv.FocusedRowHandle, "TEMPLATEID").ToString.Trim
    End Function

    Private Function ConfirmDelete(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strNameField As String) As Boolean
        Return XtraMessageBox.Show(Me, Message("A14") & " " & gv.GetRowCellValue(gv.FocusedRowHandle, strNameField).ToString & "?", strDVTitleClient,
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes
    End Function

    ''' <summary>Runs the delete statements for one template id in one transaction.</summary>
    Private Sub DeleteRows(ByVal strID As String, ByVal ParamArray strSqls As String())
        Dim blnOwnTran As Boolean = Not objDB.blnTran
        Try
            If blnOwnTran Then objDB.BeginTran()
            For Each strSql As String In strSqls
                objDB.cmdExecuteNonQuery(strSql, New ArrayList From {"ID"}, New ArrayList From {strID})
            Next
            If blnOwnTran Then objDB.CommitTran()
        Catch
            If blnOwnTran Then objDB.RollbackTran()
            Throw
        End Try
    End Sub

    ''' <summary>Refills a list and focuses the template just saved (LastUpdatedID), as the file templates do.</summary>
    Private Sub Refill(ByVal kind As OtherTemplate, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
        FillOtherTemplate(kind)
        If LastUpdatedID <> "" Then
            gv.FocusedRowHandle = gv.LocateByValue("TEMPLATEID", LastUpdatedID)
            LastUpdatedID = ""
        End If
    End Sub
#End Region
End Class
