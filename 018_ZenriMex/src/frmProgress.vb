Imports DevExpress.XtraEditors

''' <summary>
''' The progress window of a long operation (an import, a paste, a change of profile): a message,
''' a bar its caller steps, and, when asked for, a Cancel button that sets clsFile.blnCancelProg
''' for the caller's loop to see.
''' </summary>
Public Class frmProgress
    Inherits XtraForm

    Friend WithEvents lblMsg As New LabelControl
    Friend WithEvents pbcFile As New ProgressBarControl
    Friend WithEvents btnCancel As New SimpleButton

    Public Sub New(ByVal blnShowCancel As Boolean)
        Text = strDVTitleClient
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 96)
        lblMsg.AutoSizeMode = LabelAutoSizeMode.None
        lblMsg.SetBounds(10, 10, 400, 16)
        pbcFile.SetBounds(10, 32, 400, 18)
        pbcFile.Properties.Step = 1
        pbcFile.Properties.ShowTitle = True
        btnCancel.Text = "&Cancel"
        btnCancel.SetBounds(325, 60, 85, 25)
        btnCancel.Visible = blnShowCancel
        Controls.AddRange(New Control() {lblMsg, pbcFile, btnCancel})
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        clsFile.blnCancelProg = True
        btnCancel.Enabled = False
    End Sub
End Class
