Imports DevExpress.XtraEditors

''' <summary>
''' Asks how a dropped e-mail is filed when the user's setting says to ask every time: the mail
''' with its attachments, or the attachments only (rdgSaveModeOptions 0 or 1).
''' </summary>
Public Class frmSaveModeDecision
    Inherits XtraForm

    Friend WithEvents lblQuestion As New LabelControl
    Friend WithEvents rdgSaveModeOptions As New RadioGroup
    Friend WithEvents cmdOK As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    Public Sub New()
        Text = strDVTitleClient
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, 150)
        lblQuestion.Text = "How should the e-mail be filed?"
        lblQuestion.SetBounds(12, 12, 336, 16)
        rdgSaveModeOptions.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "The e-mail and its attachments"))
        rdgSaveModeOptions.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "The attachments only"))
        rdgSaveModeOptions.SelectedIndex = 0
        rdgSaveModeOptions.SetBounds(12, 34, 336, 60)
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.SetBounds(182, 112, 80, 26)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(268, 112, 80, 26)
        Controls.AddRange(New Control() {lblQuestion, rdgSaveModeOptions, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Private Sub frmSaveModeDecision_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
