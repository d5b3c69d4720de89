''' <summary>
''' A confirmation dialog that, on load, shows the system question icon as a bitmap in PictureEdit1.
''' The OK and Cancel buttons only set DialogResult, which closes a modal dialog and returns the
''' choice to its caller. Load errors are logged, and shown only when show_error is true.
''' </summary>
Public Class frmApplySecurityWarning

    Private Sub frmDelEmailAlertConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            Dim MB As System.Drawing.Bitmap
            MB = System.Drawing.SystemIcons.Question.ToBitmap()
            MB.MakeTransparent(Color.Transparent)

            PictureEdit1.Image = CType(MB, Image)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
