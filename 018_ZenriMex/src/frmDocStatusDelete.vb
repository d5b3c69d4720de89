''' <summary>
''' A confirmation dialog: the Delete button stays disabled until the user ticks the checkbox, and
''' the caller reads the outcome from DialogResult, OK for Delete and Cancel for Cancel. Each
''' handler logs any exception to the client log rather than letting it escape.
''' </summary>
Public Class frmDocStatusDelete

    Private Sub frmDocStatusDelete_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.Text = DVCommon.ModMain.strDVTitleClient + " - " + Me.Text
            ' Every load starts with the box unticked and Delete disabled, so the user must always
            ' tick it explicitly.
            btnDelete.Enabled = False
            chkDelete.Checked = False

            'Update the status icon
            Dim _bmp As System.Drawing.Bitmap = SystemIcons.Question.ToBitmap()
            _bmp.MakeTransparent(System.Drawing.Color.Transparent)
            Me.PictureEdit1.Image = _bmp

        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub chkDelete_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDelete.CheckedChanged
        Try
            ' Delete is enabled exactly while the box is ticked, so unticking it disables Delete
            ' again.
            If chkDelete.Checked Then
                btnDelete.Enabled = True
            Else
                btnDelete.Enabled = False
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Try
            ' When the form is shown modally, setting DialogResult closes it and returns OK to the
            ' ShowDialog caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub
End Class
