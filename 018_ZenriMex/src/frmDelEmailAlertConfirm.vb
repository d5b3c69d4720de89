' Confirmation dialog that shows the system question icon and reports the user's choice to its
' caller as OK or Cancel through DialogResult.
Imports DVCommon.ModMain

Public Class frmDelEmailAlertConfirm

    Private Sub frmDelEmailAlertConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            Dim bmp As System.Drawing.Bitmap = System.Drawing.SystemIcons.Question.ToBitmap
            bmp.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = bmp
        Catch ex As Exception
            ' Errors are always logged, and shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes the modal dialog, and the caller reads OK as confirmation.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
