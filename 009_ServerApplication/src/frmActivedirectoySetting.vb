' A dialog for editing the Active Directory connection settings that the server keeps under a
' LocalMachine registry key. On load it fills the text boxes from those registry values and
' decrypts the stored password. On save it requires every field to be non-blank and tries an LDAP
' bind with the entered values. Only when that bind succeeds does it write the values back,
' encrypt the password and mark AD as enabled. Encrypt and Decrypt get identical arguments, so a
' password saved here is read back on the next load.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DVCommon.ModMain
Imports DVCommon.ComFunctions
Imports dbOperation.dboperation
Imports System.DirectoryServices

Public Class frmActivedirectoySetting
    Dim callFlag As Boolean
    ''' <summary>
    ''' InitializeComponent must run first so the controls exist before any later code touches them.
    ''' </summary>
    Public Sub New(ByVal flag As Boolean)
        InitializeComponent()
        callFlag = flag
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmActivedirectoySetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer
            getActiveDirSetting()
        Catch ex As System.Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each registry value goes straight into its text box, and a missing value leaves that box
    ''' empty. If the key itself is absent, OpenSubKey returns Nothing and the first read throws.
    ''' The exception is then logged, and the boxes not yet filled keep their designer text.
    ''' </summary>
    Public Sub getActiveDirSetting()
        Try
            'Get Domain Name in registlry

            Me.txtDomain.Text = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADDomain")
            Me.txtServerName.Text = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADServer")
            Me.txtPort.Text = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADPort")
            Me.txtUser.Text = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADUser")

            Dim strPwd As String = My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADPwd")
            ' A missing or blank stored password skips Decrypt and leaves the box empty.
            If strPwd Is Nothing OrElse strPwd = "" Then
                Me.txtPwd.Text = ""
            Else
                Me.txtPwd.Text = Decrypt(strPwd, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER00", 192)
            End If
        Catch ex As System.Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
   
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' The checks run in field order and stop at the first blank field, moving focus there.
            ' A value made only of spaces counts as blank.
            If Trim(Me.txtDomain.Text) = "" Then
                XtraMessageBox.Show(Message("GU20"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtDomain.Focus()
                Exit Sub
            End If
            If Trim(Me.txtServerName.Text) = "" Then
                XtraMessageBox.Show(Message("GU19"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtServerName.Focus()
                Exit Sub
            End If
            If Trim(Me.txtPort.Text) = "" Then
                XtraMessageBox.Show(Message("GU21"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPort.Focus()
                Exit Sub
            End If
            If Trim(Me.txtUser.Text) = "" Then
                XtraMessageBox.Show(Message("GU11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtUser.Focus()
                Exit Sub
            End If
            If Trim(Me.txtPwd.Text) = "" Then
                XtraMessageBox.Show(Message("GU12"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPwd.Focus()
                Exit Sub
            End If
            ' Nothing is written unless the bind succeeds, so rejected settings never replace the
            ' stored ones.
            If VerifyADSettings() Then
                Dim encpwd As String = Encrypt(txtPwd.Text, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER00", 192)
                ' OpenSubKey is called with writable set to True, since the default read-only
                ' handle would make SetValue throw. ADEnabled is stored as the string "True", not
                ' as a boolean.
                My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("ADEnabled", "True")
                My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("ADDomain", Trim(Me.txtDomain.Text))
                My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("ADServer", Trim(Me.txtServerName.Text))
                My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("ADPort", Trim(Me.txtPort.Text))
                My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("ADUser", Trim(Me.txtUser.Text))
                My.Computer.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("ADPwd", encpwd)
                ' Setting DialogResult closes a modally shown form and reports OK to its caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                XtraMessageBox.Show(Message("GU29"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            
        Catch ex As System.Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Function VerifyADSettings() As Boolean
        Dim objWaitDialog As WaitDialogForm = Nothing
        Try
            ' The wait dialog stays up while the bind runs and is closed and disposed before every
            ' return.
            objWaitDialog = New WaitDialogForm("", My.Resources.App_Processing, New System.Drawing.Size(120, 50), Me)

            Dim ADentry As New DirectoryEntry
            Dim strDomain() As String = txtDomain.Text.Trim.Split(".")
            Dim strBase As String = "/"
            For i As Integer = 0 To strDomain.Length - 1
                strBase = strBase & "dc=" & strDomain(i) & ","
            Next
            strBase = strBase.Substring(0, strBase.Length - 1)
            ADentry.Path = "LDAP://" & txtServerName.Text.Trim & ":" & txtPort.Text.Trim & strBase
            ADentry.Username = txtUser.Text.Trim
            ADentry.Password = txtPwd.Text.Trim
            ' Secure asks for negotiated Windows authentication with the supplied user name and
            ' password.
            ADentry.AuthenticationType = AuthenticationTypes.Secure
            Dim searcher As New DirectorySearcher(ADentry)
            Dim result As Object
            Try
                ' Reading NativeObject forces the actual bind. A wrong server, port, domain or
                ' credential throws here, and that failure is returned as False without being
                ' logged.
                result = ADentry.NativeObject ' just binds
            Catch exDE As System.Exception
                objWaitDialog.Close()
                objWaitDialog.Dispose()
                Return False
            End Try
            objWaitDialog.Close()
            objWaitDialog.Dispose()
            Return True
        Catch ex As System.Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
            objWaitDialog.Close()
            objWaitDialog.Dispose()
            Return False
        End Try
    End Function

End Class
