' Shows the user's email address and lets them reopen the authenticator-app setup or close the
' form. Each handler catches its own exceptions and writes them to the error log file, so a
' failure is recorded instead of being raised to the caller.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain

Public Class frmTwoFAConfig
    Private Sub BtnReconfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReconfigure.Click
        Try
            ' Using disposes the modal setup dialog once ShowDialog returns.
            Using objfrm As New frmTwoFAAuthApp(strUserId)
                objfrm.ShowDialog()
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLogFile, ex)
        End Try
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLogFile, ex)
        End Try
    End Sub

    Private Sub frmTwoFAConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The email label is filled once, when the form loads.
            lblEmail.Text = strUserEmail
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLogFile, ex)
        End Try
    End Sub
End Class
