' Confirmation dialog whose override button stays disabled until the proceed box is ticked.
' Override closes it with DialogResult.OK and cancel with DialogResult.Cancel, so the caller reads
' the choice from ShowDialog. Each handler logs any exception through WriteLog and shows it in a
' message box only when show_error is set.
Imports DevExpress.Utils
Imports DVCommon
Public Class frmIndexApplyWarning

    Private Sub chkProceed_CheckedChanged(sender As Object, e As EventArgs) Handles chkProceed.CheckedChanged
        Try
            ' Unticking the box disables the button again, so the button follows the check state
            ' both ways.
            If chkProceed.Checked = True Then
                btnOverride.Enabled = True

            Else
                btnOverride.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try


    End Sub

    Private Sub frmIndexApplyWarning_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Disabled at load so override cannot be clicked before the box has been ticked.
            btnOverride.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub btnOverride_Click(sender As Object, e As EventArgs) Handles btnOverride.Click
        Try
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
End Class
