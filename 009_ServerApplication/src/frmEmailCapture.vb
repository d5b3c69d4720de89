''' <summary>
''' Adds (FileOpenMode.ADD) or edits an e-mail capture rule: which mailbox folder is read, on which
''' mail server and account, how often, and whether the rule is on (EMAILCAPTURE).
''' </summary>
Public Class frmEmailCapture
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly intCaptureId As Integer
    Friend WithEvents txtName As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDescription As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtMailServer As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmailUser As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmailPwd As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFolder As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents spnInterval As New DevExpress.XtraEditors.SpinEdit
    Friend WithEvents chkEnable As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New(ByVal mode As FileOpenMode, ByVal captureId As Integer)
        intCaptureId = If(mode = FileOpenMode.EDIT, captureId, 0)
        Dim y As Integer = 12
        For Each pair As Object() In New Object() {New Object() {"Name:", txtName}, New Object() {"Description:", txtDescription}, New Object() {"Mail server:", txtMailServer},
                                                    New Object() {"Account:", txtEmailUser}, New Object() {"Password:", txtEmailPwd}, New Object() {"Folder:", txtFolder}, New Object() {"Every (minutes):", spnInterval}}
            Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(12, y + 2), .Size = New Size(100, 20)})
            Dim box As Control = CType(pair(1), Control)
            box.Location = New Point(115, y) : box.Size = New Size(260, 22)
            Controls.Add(box)
            y += 30
        Next
        txtEmailPwd.Properties.PasswordChar = "*"c
        spnInterval.Properties.MinValue = 1 : spnInterval.Properties.MaxValue = 1440 : spnInterval.EditValue = 15
        chkEnable.Properties.Caption = "Enabled" : chkEnable.Location = New Point(115, y) : chkEnable.Size = New Size(150, 22) : chkEnable.Checked = True
        btnSave.Text = "Save" : btnSave.Location = New Point(219, y + 32) : btnSave.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(300, y + 32) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {chkEnable, btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(390, y + 70)
        Text = strDVTitleServer
        If intCaptureId <> 0 Then
            Dim dt As DataTable = objDB.storeProcedureDataTable("GET_EMAILCAPTURE", New ArrayList From {"CAPTUREID"}, New ArrayList From {intCaptureId})
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                txtName.Text = CStr(row("NAME"))
                txtDescription.Text = If(IsDBNull(row("DESCRIPTION")), "", CStr(row("DESCRIPTION")))
                txtMailServer.Text = If(IsDBNull(row("MAILSERVER")), "", CStr(row("MAILSERVER")))
                txtEmailUser.Text = If(IsDBNull(row("EMAILUSER")), "", CStr(row("EMAILUSER")))
                txtEmailPwd.Text = If(IsDBNull(row("EMAILPWD")), "", DecryptString(CStr(row("EMAILPWD"))))
                txtFolder.Text = If(IsDBNull(row("OUTBOXFOLDER")), "", CStr(row("OUTBOXFOLDER")))
                spnInterval.EditValue = If(IsDBNull(row("EMAILINTERVALTIME")), 15, row("EMAILINTERVALTIME"))
                chkEnable.Checked = CBool(row("ISENABLE"))
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If txtName.Text.Trim = "" Then
                txtName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("SAVE_EMAILCAPTURE",
                New ArrayList From {"CAPTUREID", "NAME", "DESCRIPTION", "MAILSERVER", "EMAILUSER", "EMAILPWD", "OUTBOXFOLDER", "EMAILINTERVALTIME", "ISENABLE"},
                New ArrayList From {intCaptureId, txtName.Text.Trim, txtDescription.Text.Trim, txtMailServer.Text.Trim, txtEmailUser.Text.Trim,
                                    If(txtEmailPwd.Text = "", "", EncryptString(txtEmailPwd.Text)), txtFolder.Text.Trim, CInt(spnInterval.Value), If(chkEnable.Checked, 1, 0)})
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
