Imports System.DirectoryServices
Imports DevExpress.XtraEditors
Imports Microsoft.Win32

''' <summary>
''' The Active Directory settings of the server (HKLM\Software\Melranex\DVSB\Server: ADEnabled,
''' ADDomain, ADServer, ADPort, ADUser, ADPwd encrypted): Load_ADSettings shows them, Save checks
''' that the directory can be bound with them and stores them.
''' </summary>
Public Class ADConfigUserControl
    Inherits XtraUserControl

    Private Const SERVER_KEY As String = "Software\Melranex\DVSB\Server"

    Private ReadOnly txtDomain As New TextEdit
    Private ReadOnly txtServerName As New TextEdit
    Private ReadOnly txtPort As New TextEdit
    Private ReadOnly txtUser As New TextEdit
    Private ReadOnly txtPwd As New TextEdit
    Private WithEvents btnSave As New SimpleButton With {.Text = "Save"}

    Public Property ConnectionString As String

    Public Sub New()
        txtPwd.Properties.PasswordChar = "*"c
        txtPort.Text = "389"
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        DVUserControl.AddRow(tbl, "Domain", txtDomain)
        DVUserControl.AddRow(tbl, "Server", txtServerName)
        DVUserControl.AddRow(tbl, "Port", txtPort)
        DVUserControl.AddRow(tbl, "User", txtUser)
        DVUserControl.AddRow(tbl, "Password", txtPwd)
        DVUserControl.AddRow(tbl, "", btnSave)
        Controls.Add(tbl)
        Size = New Size(360, 200)
    End Sub

    ''' <summary>Shows the stored settings.</summary>
    Public Sub Load_ADSettings()
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(SERVER_KEY, False)
            If key Is Nothing Then Exit Sub
            txtDomain.Text = CStr(key.GetValue("ADDomain", ""))
            txtServerName.Text = CStr(key.GetValue("ADServer", ""))
            txtPort.Text = CStr(key.GetValue("ADPort", "389"))
            txtUser.Text = CStr(key.GetValue("ADUser", ""))
            Dim strPwd As String = CStr(key.GetValue("ADPwd", ""))
            txtPwd.Text = If(strPwd = "", "", DecryptString(strPwd))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            For Each check As Tuple(Of TextEdit, String) In {Tuple.Create(txtDomain, "GU20"), Tuple.Create(txtServerName, "GU19"), Tuple.Create(txtPort, "GU21"),
                                                             Tuple.Create(txtUser, "GU11"), Tuple.Create(txtPwd, "GU12")}
                If check.Item1.Text.Trim = "" Then
                    Inform(Me, check.Item2, UseAt.Server)
                    check.Item1.Focus()
                    Exit Sub
                End If
            Next
            If Not VerifyADSettings() Then
                Inform(Me, "GU29", UseAt.Server, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey(SERVER_KEY)
            key.SetValue("ADEnabled", "True")
            key.SetValue("ADDomain", txtDomain.Text.Trim)
            key.SetValue("ADServer", txtServerName.Text.Trim)
            key.SetValue("ADPort", txtPort.Text.Trim)
            key.SetValue("ADUser", txtUser.Text.Trim)
            key.SetValue("ADPwd", EncryptString(txtPwd.Text))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Whether the directory can be bound with the entered settings.</summary>
    Private Function VerifyADSettings() As Boolean
        Try
            Dim strBase As String = "/DC=" & txtDomain.Text.Trim.Replace(".", ",DC=")
            Using entry As New DirectoryEntry("LDAP://" & txtServerName.Text.Trim & ":" & txtPort.Text.Trim & strBase, txtUser.Text.Trim, txtPwd.Text.Trim, AuthenticationTypes.Secure)
                Dim bound As Object = entry.NativeObject
            End Using
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Return False
        End Try
    End Function

End Class
