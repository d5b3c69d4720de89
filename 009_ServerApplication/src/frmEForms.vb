''' <summary>Creates (NewMode) or edits an e-form: its name, description, fields (one per line) and whether it is published (EFORM_MASTER).</summary>
Public Class frmEForms
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum OpenMode
        NewMode
        EditMode
    End Enum

    Private ReadOnly strFormId As String
    Friend WithEvents txtName As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents meFields As New DevExpress.XtraEditors.MemoEdit
    Friend WithEvents chkPublish As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New(ByVal mode As OpenMode, ByVal formId As String)
        strFormId = If(mode = OpenMode.EditMode, formId, "")
        Controls.Add(New Label With {.Text = "Name:", .Location = New Point(12, 14), .Size = New Size(90, 20)})
        Controls.Add(New Label With {.Text = "Description:", .Location = New Point(12, 44), .Size = New Size(90, 20)})
        Controls.Add(New Label With {.Text = "Fields:", .Location = New Point(12, 74), .Size = New Size(90, 20)})
        txtName.Location = New Point(105, 12) : txtName.Size = New Size(300, 22)
        txtDesc.Location = New Point(105, 42) : txtDesc.Size = New Size(300, 22)
        meFields.Location = New Point(105, 72) : meFields.Size = New Size(300, 120)
        chkPublish.Properties.Caption = "Published" : chkPublish.Location = New Point(105, 198) : chkPublish.Size = New Size(150, 22)
        btnSave.Text = "Save" : btnSave.Location = New Point(249, 228) : btnSave.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(330, 228) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {txtName, txtDesc, meFields, chkPublish, btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 266)
        Text = strDVTitleServer
        If strFormId <> "" Then
            Dim dt As DataTable = objDB.storeProcedureDataTable("EFORM_GETEFORMLIST", New ArrayList From {"MODE", "FORMID"}, New ArrayList From {1, strFormId})
            If dt.Rows.Count > 0 Then
                txtName.Text = CStr(dt.Rows(0)("FORMNAME"))
                txtDesc.Text = If(IsDBNull(dt.Rows(0)("FORMDESC")), "", CStr(dt.Rows(0)("FORMDESC")))
                meFields.Text = If(IsDBNull(dt.Rows(0)("FORMFIELDS")), "", CStr(dt.Rows(0)("FORMFIELDS")))
                chkPublish.Checked = CBool(dt.Rows(0)("PUBLISHMODE"))
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If txtName.Text.Trim = "" Then
                txtName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("EFORM_SAVEEFORM", New ArrayList From {"FORMID", "FORMNAME", "FORMDESC", "FORMFIELDS", "PUBLISHMODE"},
                New ArrayList From {strFormId, txtName.Text.Trim, txtDesc.Text.Trim, meFields.Text, If(chkPublish.Checked, 1, 0)})
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
