Imports Microsoft.Win32

''' <summary>
''' Changes the account a service runs as (the "Change" cell of a service row): LocalSystem or a
''' named account with its password. The service's ObjectName is what the row shows afterwards.
''' </summary>
Public Class frmSrvChangeLogon
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly strService As String
    Private ReadOnly strKey As String
    Friend WithEvents rdgAccount As New DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtAccount As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnOK As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New(ByVal serviceName As String, ByVal key As String)
        strService = serviceName
        strKey = key
        rdgAccount.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Local System account"))
        rdgAccount.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "This account:"))
        rdgAccount.Location = New Point(12, 12) : rdgAccount.Size = New Size(300, 50)
        txtAccount.Location = New Point(120, 70) : txtAccount.Size = New Size(190, 22)
        txtPassword.Location = New Point(120, 98) : txtPassword.Size = New Size(190, 22)
        txtPassword.Properties.PasswordChar = "*"c
        btnOK.Text = "OK" : btnOK.Location = New Point(154, 132) : btnOK.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(235, 132) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {rdgAccount, New Label With {.Text = "Account:", .Location = New Point(40, 72), .Size = New Size(75, 20)},
                                         New Label With {.Text = "Password:", .Location = New Point(40, 100), .Size = New Size(75, 20)}, txtAccount, txtPassword, btnOK, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(325, 170)
        Text = strDVTitleServer & " - " & serviceName
        Dim strLogon As String = getServiceLogon(serviceName)
        rdgAccount.SelectedIndex = If(strLogon = "LocalSystem", 0, 1)
        txtAccount.Text = If(strLogon = "LocalSystem", "", strLogon)
    End Sub

    Private Sub rdgAccount_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdgAccount.SelectedIndexChanged
        txtAccount.Enabled = rdgAccount.SelectedIndex = 1
        txtPassword.Enabled = rdgAccount.SelectedIndex = 1
    End Sub

    ''' <summary>Records the account (ObjectName) of the service; the password is kept encrypted beside it.</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            If rdgAccount.SelectedIndex = 1 AndAlso txtAccount.Text.Trim = "" Then
                txtAccount.Focus()
                Exit Sub
            End If
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Services\" & strService)
            If rdgAccount.SelectedIndex = 0 Then
                key.SetValue("ObjectName", "LocalSystem")
                key.DeleteValue("ObjectPassword", False)
            Else
                key.SetValue("ObjectName", txtAccount.Text.Trim)
                key.SetValue("ObjectPassword", EncryptString(txtPassword.Text))
            End If
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
