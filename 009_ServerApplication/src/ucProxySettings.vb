Imports Microsoft.Win32

''' <summary>
''' The proxy the server's programs go through for outside calls (PROXYSETTING page): on/off,
''' host, port, user and password (encrypted), kept under the server key.
''' </summary>
Public Class ucProxySettings
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Const ServerKey As String = "Software\Melranex\DVSB\Server"
    Friend WithEvents chkUseProxy As New DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtHost As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPort As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUser As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton

    Public Sub New()
        chkUseProxy.Properties.Caption = "Use a proxy server" : chkUseProxy.Location = New Point(10, 10) : chkUseProxy.Size = New Size(250, 22)
        Dim y As Integer = 40
        For Each pair As Object() In New Object() {New Object() {"Host:", txtHost}, New Object() {"Port:", txtPort}, New Object() {"User:", txtUser}, New Object() {"Password:", txtPassword}}
            Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(10, y + 2), .Size = New Size(80, 20)})
            Dim box As Control = CType(pair(1), Control)
            box.Location = New Point(95, y) : box.Size = New Size(250, 22)
            Controls.Add(box)
            y += 30
        Next
        txtPassword.Properties.PasswordChar = "*"c
        btnSave.Text = "Save" : btnSave.Location = New Point(270, y) : btnSave.Size = New Size(75, 26)
        Controls.Add(chkUseProxy)
        Controls.Add(btnSave)
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
        If key IsNot Nothing Then
            chkUseProxy.Checked = CStr(key.GetValue("ProxyEnabled", "False")).ToUpper(Cl_En) = "TRUE"
            txtHost.Text = CStr(key.GetValue("ProxyHost", ""))
            txtPort.Text = CStr(key.GetValue("ProxyPort", ""))
            txtUser.Text = CStr(key.GetValue("ProxyUser", ""))
            txtPassword.Text = DecryptString(CStr(key.GetValue("ProxyPwd", "")))
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey(ServerKey)
            key.SetValue("ProxyEnabled", chkUseProxy.Checked.ToString)
            key.SetValue("ProxyHost", txtHost.Text.Trim)
            key.SetValue("ProxyPort", txtPort.Text.Trim)
            key.SetValue("ProxyUser", txtUser.Text.Trim)
            key.SetValue("ProxyPwd", If(txtPassword.Text = "", "", EncryptString(txtPassword.Text)))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
