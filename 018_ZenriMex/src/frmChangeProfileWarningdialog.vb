' Shows a warning dialog whose Proceed button stays disabled until the confirmation checkbox is
' ticked, then reports the user's choice to the caller as OK or Cancel through DialogResult; each
' handler logs exceptions to the client log instead of rethrowing.
Imports DVCommon

Public Class frmChangeProfileWarningdialog

    Private Sub frmChangeProfileWarningdialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Text = strDVTitleClient & " - " & Text
            'SPROS-10247 - Set the standard Warning icon on this form
            Dim bmp As System.Drawing.Bitmap = System.Drawing.SystemIcons.Warning.ToBitmap()
            bmp.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = bmp
            ' Proceed starts disabled so the checkbox must be ticked first;
            ' chkProceed_CheckedChanged is the only place that enables it.
            btnProceed.Enabled = False
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub chkProceed_CheckedChanged(sender As Object, e As EventArgs) Handles chkProceed.CheckedChanged
        Try
            ' Follows the checkbox both ways, so unticking disables Proceed again.
            If chkProceed.Checked Then
                btnProceed.Enabled = True
            Else
                btnProceed.Enabled = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub btnProceed_Click(sender As Object, e As EventArgs) Handles btnProceed.Click
        Try
            ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
            ' caller.
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
