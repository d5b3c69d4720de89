Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Creates (NewMode) or edits (EditMode) an e-form from the client's e-forms list: its name,
''' description, fields (one per line) and whether users see it (published), kept by
''' EFORM_SAVEEFORM. Written from its caller (frmShoweForms: New(OpenMode, form id), OK when saved).
''' </summary>
Public Class frmCreateEditEForms
    Inherits XtraForm

    Public Enum OpenMode
        NewMode
        EditMode
    End Enum

    Private ReadOnly strFormId As String
    Friend ReadOnly txtName As New TextEdit
    Friend ReadOnly txtDesc As New TextEdit
    Friend ReadOnly meFields As New MemoEdit
    Friend ReadOnly chkPublish As New CheckEdit
    Friend ReadOnly btnSave As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    Public Sub New(ByVal mode As OpenMode, ByVal formId As String)
        strFormId = If(mode = OpenMode.EditMode, If(formId, ""), "")
        Controls.Add(New LabelControl With {.Text = "Name:", .Location = New Point(12, 15)})
        Controls.Add(New LabelControl With {.Text = "Description:", .Location = New Point(12, 45)})
        Controls.Add(New LabelControl With {.Text = "Fields (one per line):", .Location = New Point(12, 75)})
        txtName.SetBounds(130, 12, 300, 20)
        txtName.Properties.MaxLength = 255
        txtDesc.SetBounds(130, 42, 300, 20)
        txtDesc.Properties.MaxLength = 2000
        meFields.SetBounds(130, 72, 300, 130)
        chkPublish.Properties.Caption = "Published"
        chkPublish.SetBounds(128, 208, 150, 19)
        btnSave.Text = "Save"
        btnSave.SetBounds(274, 238, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(355, 238, 75, 24)
        Controls.AddRange(New Control() {txtName, txtDesc, meFields, chkPublish, btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(444, 274)
        AcceptButton = btnSave
        CancelButton = btnCancel
        Text = strDVTitleClient & " - " & If(strFormId = "", "New E-Form", "Edit E-Form")
        AddHandler Load, AddressOf frmCreateEditEForms_Load
        AddHandler btnSave.Click, AddressOf btnSave_Click
    End Sub

    Private Sub frmCreateEditEForms_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If strFormId = "" Then Exit Sub
            Dim dt As DataTable = objDB.storeProcedureDataTable("EFORM_GETEFORMLIST", New ArrayList From {"MODE", "FORMID"}, New ArrayList From {1, strFormId}, Nothing)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
            Dim dr As DataRow = dt.Rows(0)
            txtName.Text = dr("FORMNAME").ToString
            txtDesc.Text = If(IsDBNull(dr("FORMDESC")), "", dr("FORMDESC").ToString)
            meFields.Text = If(IsDBNull(dr("FORMFIELDS")), "", dr("FORMFIELDS").ToString)
            chkPublish.Checked = Not IsDBNull(dr("PUBLISHMODE")) AndAlso Convert.ToBoolean(dr("PUBLISHMODE"))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Keeps the e-form; a name is needed (A21), and no other e-form may have it (A7).</summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim strName As String = txtName.Text.Trim
            If strName = "" Then
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If
            Dim objSame As Object = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM EFORM_MASTER WHERE UPPER(FORMNAME) = UPPER(@NAME) AND FORMID <> @ID",
                                                           New ArrayList From {"NAME", "ID"}, New ArrayList From {strName, strFormId})
            If objSame IsNot Nothing AndAlso Not IsDBNull(objSame) AndAlso CInt(objSame) > 0 Then
                XtraMessageBox.Show(Me, strName & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("EFORM_SAVEEFORM", New ArrayList From {"FORMID", "FORMNAME", "FORMDESC", "FORMFIELDS", "PUBLISHMODE"},
                                         New ArrayList From {strFormId, strName, txtDesc.Text.Trim, meFields.Text, If(chkPublish.Checked, 1, 0)})
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
