Imports DevExpress.XtraEditors

''' <summary>
''' The check-out options: open the document after checking it out (chkOpenFile; rbtnOpen 0 in
''' its own program, 1 with a program the user picks) and, for a folder, check out what its
''' subfolders hold too (ChkSubFolders). OK leaves them in blnOpenFile and blnSubFld; closing
''' without OK sets blnClose, which cancels the check-out.
''' </summary>
Public Class frmCheckOut
    Inherits XtraForm

    Friend WithEvents chkOpenFile As New CheckEdit
    Friend WithEvents rbtnOpen As New RadioGroup
    Friend WithEvents ChkSubFolders As New CheckEdit
    Friend WithEvents cmdOK As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    ''' <summary>True when the dialog was left without OK.</summary>
    Public blnClose As Boolean = False
    Public blnOpenFile As Boolean = False
    Public blnSubFld As Boolean = False
    ''' <summary>A document (True) or a folder (False) is checked out.</summary>
    Public blnFileCheckout As Boolean = True

    Public Sub New()
        Text = strDVTitleClient & " - Check Out"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(360, 180)
        chkOpenFile.Text = "Open the document after checking it out"
        chkOpenFile.SetBounds(12, 12, 336, 20)
        rbtnOpen.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "In its own program"))
        rbtnOpen.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "With another program"))
        rbtnOpen.SelectedIndex = 0
        rbtnOpen.SetBounds(30, 36, 318, 52)
        ChkSubFolders.Text = "Include the subfolders"
        ChkSubFolders.SetBounds(12, 96, 336, 20)
        cmdOK.Text = "OK"
        cmdOK.SetBounds(182, 142, 80, 26)
        cmdCancel.Text = "Cancel"
        cmdCancel.SetBounds(268, 142, 80, 26)
        Controls.AddRange(New Control() {chkOpenFile, rbtnOpen, ChkSubFolders, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Private Sub frmCheckOut_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        If blnFileCheckout AndAlso rbtnOpen.SelectedIndex >= 0 AndAlso chkOpenFile.Enabled Then chkOpenFile.Checked = CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckoutOpenFile, Nothing))
        rbtnOpen.Enabled = blnFileCheckout AndAlso chkOpenFile.Checked
        blnClose = True
    End Sub

    Private Sub chkOpenFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOpenFile.CheckedChanged
        rbtnOpen.Enabled = blnFileCheckout AndAlso chkOpenFile.Checked
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        blnOpenFile = blnFileCheckout AndAlso chkOpenFile.Checked
        blnSubFld = Not blnFileCheckout AndAlso ChkSubFolders.Checked
        blnClose = False
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        blnClose = True
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
