''' <summary>
''' Creates (no id) or edits a watch folder: a folder whose new files are filed into the vault under
''' a profile. blnAdvanced marks an advanced import (ADVANCEDIMPORT page) (WATCHFOLDER).
''' </summary>
Public Class frmWatchFolderWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly strWFId As String
    Private ReadOnly blnAdvanced As Boolean
    Friend WithEvents txtName As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPath As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbProfile As New DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton
    Private dtProfiles As DataTable

    Public Sub New(ByVal blnAdvancedImport As Boolean)
        Me.New(Nothing, blnAdvancedImport)
    End Sub

    Public Sub New(ByVal wfid As String, ByVal blnAdvancedImport As Boolean)
        strWFId = wfid
        blnAdvanced = blnAdvancedImport
        Dim y As Integer = 12
        For Each pair As Object() In New Object() {New Object() {"Name:", txtName}, New Object() {"Folder:", txtPath}, New Object() {"Profile:", cmbProfile}}
            Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(12, y + 2), .Size = New Size(80, 20)})
            Dim box As Control = CType(pair(1), Control)
            box.Location = New Point(95, y) : box.Size = New Size(300, 22)
            Controls.Add(box)
            y += 30
        Next
        cmbProfile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        dtProfiles = objDB.cmdDataTable("SELECT PROFILEID, PROFILENAME FROM PROFILE ORDER BY PROFILENAME")
        For Each row As DataRow In dtProfiles.Rows
            cmbProfile.Properties.Items.Add(CStr(row("PROFILENAME")))
        Next
        btnSave.Text = "Save" : btnSave.Location = New Point(239, y + 8) : btnSave.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(320, y + 8) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(410, y + 46)
        Text = strDVTitleServer
        If strWFId IsNot Nothing Then
            Dim dt As DataTable = objDB.storeProcedureDataTable("GET_WATCHFOLDER", New ArrayList From {"WFID"}, New ArrayList From {strWFId})
            If dt.Rows.Count > 0 Then
                txtName.Text = CStr(dt.Rows(0)("FOLDERNAME"))
                txtPath.Text = If(IsDBNull(dt.Rows(0)("FOLDERPATH")), "", CStr(dt.Rows(0)("FOLDERPATH")))
                For Each row As DataRow In dtProfiles.Select("PROFILEID = '" & CStr(dt.Rows(0)("PROFILEID")).Replace("'", "''") & "'")
                    cmbProfile.EditValue = row("PROFILENAME")
                Next
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If txtName.Text.Trim = "" OrElse txtPath.Text.Trim = "" OrElse cmbProfile.SelectedIndex < 0 Then
                txtName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("SAVE_WATCHFOLDER", New ArrayList From {"WFID", "FOLDERNAME", "FOLDERPATH", "PROFILEID", "ADVANCEDIMPORT"},
                New ArrayList From {If(strWFId, ""), txtName.Text.Trim, txtPath.Text.Trim, dtProfiles.Rows(cmbProfile.SelectedIndex)("PROFILEID"), If(blnAdvanced, 1, 0)})
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
