' Lets the user confirm or change the SQL Server instance name and saves it, with a "remember"
' flag, under the application's key in the current user's registry. The name box starts locked,
' showing strDBServerName, and is editable only while chkRemSQL is ticked. OK writes both values
' and closes with DialogResult OK; Cancel closes with Cancel.
Imports Microsoft.Win32
Public Class frmSQLconnect

    Private Sub frmSQLconnect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            ' Kept locked until chkRemSQL is ticked; see chkRemSQL_CheckStateChanged.
            txtSQLServer.Properties.ReadOnly = True
            txtSQLServer.Enabled = False
            txtSQLServer.Text = strDBServerName
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' A blank or whitespace-only name shows message A117 and leaves the dialog open, with
            ' nothing written.
            If txtSQLServer.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A117"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' OpenSubKey returns Nothing if the key is absent, so SetValue then throws; the Catch
            ' keeps the dialog open. The stored name is trimmed.
            CType(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True), Microsoft.Win32.RegistryKey).SetValue("SQLInstanceName", Me.txtSQLServer.Text.Trim)
            If chkRemSQL.CheckState = CheckState.Checked Then
                ' A Boolean passed to SetValue is stored as the string "True" or "False".
                CType(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True), Microsoft.Win32.RegistryKey).SetValue("remUsrSQLsrv", True)
            Else
                CType(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True), Microsoft.Win32.RegistryKey).SetValue("remUsrSQLsrv", False)

            End If
            ' Setting DialogResult closes the dialog when it is shown modally.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception

            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub hleConnection_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleConnection.OpenLink
        Try
            ' Opens the help page in the default browser; a failure is only logged.
            System.Diagnostics.Process.Start("http://www.help.example/redir/sb/connection.TS.redir.htm")
        Catch ex As Exception

            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub chkRemSQL_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRemSQL.CheckStateChanged
        Try
            If chkRemSQL.Checked Then
                Me.txtSQLServer.Properties.ReadOnly = False
                Me.txtSQLServer.Enabled = True
            Else
                ' Unticking locks the box but keeps any typed text, which OK still saves.
                Me.txtSQLServer.Properties.ReadOnly = True
                Me.txtSQLServer.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
