Imports DevExpress.XtraEditors

Public Class frmSign_Undocheckout

    Private Sub Cmdundochk_Click(sender As Object, e As EventArgs) Handles cmdundochk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(strmode As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If strmode = "CHECKIN" Then
            lblCheckin.Visible = True
            lblUndoCheckout.Visible = False
            cmdundochk.Text = "Force Checkin"
        Else
            lblCheckin.Visible = False
            lblUndoCheckout.Visible = True
            cmdundochk.Text = "Force UndoCheckin"
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmSign_Undocheckout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & My.Resources.Rights_UndoCheckout

            Dim bm As Bitmap = SystemIcons.Question.ToBitmap()
            bm.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = bm
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
