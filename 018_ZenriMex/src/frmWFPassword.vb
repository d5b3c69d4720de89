Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Asks for the user's password again before a workflow action that requires it (the step window's
''' transitions with REQPASSWORD). A right password closes the dialog with OK and makes the user's
''' own certificate password (CERTIFICATES, as EncryptString stored it) the one a signing action
''' opens the user's certificate with (strEndUsrCertpwd); Cancel leaves the action untaken.
''' Written from its caller (frmWFProcess: New(openmode.Password), Cancel or OK).
''' </summary>
Public Class frmWFPassword
    Inherits XtraForm

    Public Enum openmode
        Password
    End Enum

    Private ReadOnly lblPassword As New LabelControl
    Friend ReadOnly txtPassword As New TextEdit
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    Public Sub New(ByVal mode As openmode)
        Text = strDVTitleClient
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 100)
        lblPassword.Text = "Password:"
        lblPassword.SetBounds(12, 18, 70, 16)
        txtPassword.SetBounds(88, 15, 220, 20)
        txtPassword.Properties.PasswordChar = "*"c
        btnOK.Text = "OK"
        btnOK.SetBounds(152, 62, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(233, 62, 75, 24)
        Controls.AddRange(New Control() {lblPassword, txtPassword, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim objStored As Object = objDB.cmdExecuteScalar("SELECT PASSWARD FROM USERMASTER WHERE USERID=@UID", New ArrayList From {"UID"}, New ArrayList From {strUserId}, True)
            Dim strStored As String = If(objStored Is Nothing OrElse IsDBNull(objStored), "", DecryptString(objStored.ToString, "", False))
            If StrComp(txtPassword.Text, strStored, CompareMethod.Binary) <> 0 Then
                XtraMessageBox.Show(Me, Message("A211"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPassword.SelectAll()
                txtPassword.Focus()
                Exit Sub
            End If
            Dim objCert As Object = objDB.cmdExecuteScalar("SELECT PASSWORD FROM CERTIFICATES WHERE USERID=@UID AND STATUS=0", New ArrayList From {"UID"}, New ArrayList From {strUserId}, True)
            strEndUsrCertpwd = If(objCert Is Nothing OrElse IsDBNull(objCert), "", DecryptString(objCert.ToString))
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
