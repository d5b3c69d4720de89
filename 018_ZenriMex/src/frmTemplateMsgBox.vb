' Yes/No question dialog that sets its title, two messages separated by a blank line and a
' question icon when loaded, then closes with Yes or No depending on the button pressed.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain

Public Class frmTemplateMsgBox
    Private Sub frmTemplateMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            lblMsg.Text = Message("A216") + vbNewLine + vbNewLine + Message("A216a")
            Dim myIconImage As System.Drawing.Bitmap
            myIconImage = SystemIcons.Question.ToBitmap()
            Dim currentcolor = System.Drawing.Color.Transparent
            myIconImage.MakeTransparent(currentcolor)
            PictureEdit1.Image = myIconImage

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub
End Class
