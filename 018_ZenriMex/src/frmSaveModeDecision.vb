Imports DevExpress.XtraEditors

''' <summary>
''' Asks how dropped Outlook mails are filed when the user setting says to ask: option 0 keeps
''' the mails in Outlook and files a reference (the setting's Always_Reference), option 1 files
''' the mails themselves (Always_Import).
''' </summary>
Public Class frmSaveModeDecision
    Inherits XtraForm

    Friend WithEvents rdgSaveModeOptions As New RadioGroup
    Friend WithEvents cmdOk As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    Public Sub New()
        Text = "Save E-mail"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 120)
        rdgSaveModeOptions.Properties.Items.Add(New Controls.RadioGroupItem(0, "Keep the e-mails in Outlook and file a reference"))
        rdgSaveModeOptions.Properties.Items.Add(New Controls.RadioGroupItem(1, "File the e-mails themselves"))
        rdgSaveModeOptions.SetBounds(10, 10, 380, 60)
        rdgSaveModeOptions.SelectedIndex = 0
        cmdOk.Text = "&OK"
        cmdOk.DialogResult = DialogResult.OK
        cmdOk.SetBounds(210, 85, 85, 25)
        cmdCancel.Text = "&Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(305, 85, 85, 25)
        Controls.AddRange(New Control() {rdgSaveModeOptions, cmdOk, cmdCancel})
        AcceptButton = cmdOk
        CancelButton = cmdCancel
    End Sub

    Private Sub frmSaveModeDecision_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        Me.Text = strDVTitleClient & " - " & Me.Text
    End Sub
End Class
