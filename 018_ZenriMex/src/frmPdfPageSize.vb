Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

''' <summary>
''' The size of a new page in the PDF editor: a standard paper size (in the order the editor reads
''' them: US letter, US legal, US tabloid, US executive, A4, B5, A5, ledger) or a width and height in
''' inches. Written from its caller, the PDF editor's Add Page (grpPagesize, cmbpapersize, spnwd, spnht).
''' </summary>
Public Class frmPdfPageSize
    Inherits XtraForm

    Friend ReadOnly grpPagesize As New RadioGroup
    Friend ReadOnly cmbpapersize As New ComboBoxEdit
    Friend ReadOnly spnwd As New SpinEdit
    Friend ReadOnly spnht As New SpinEdit
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    Public Sub New()
        Text = strDVTitleClient & " - Page size"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(340, 170)
        grpPagesize.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "Standard size"), New RadioGroupItem(1, "Custom size (inches)")})
        grpPagesize.SetBounds(12, 10, 150, 60)
        grpPagesize.SelectedIndex = 0
        cmbpapersize.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
        cmbpapersize.Properties.Items.AddRange(New Object() {"US Letter (8.5 x 11 in)", "US Legal (8.5 x 14 in)", "US Tabloid (11 x 17 in)", "US Executive (7.5 x 10 in)",
                                                             "A4 (8.27 x 11.69 in)", "B5 (7.17 x 10.12 in)", "A5 (5.83 x 8.27 in)", "Ledger (17 x 22 in)"})
        cmbpapersize.SetBounds(170, 14, 158, 20)
        cmbpapersize.SelectedIndex = 0
        Dim lblW As New LabelControl With {.Text = "Width:"}
        lblW.SetBounds(30, 84, 50, 16)
        spnwd.SetBounds(80, 81, 70, 20)
        Dim lblH As New LabelControl With {.Text = "Height:"}
        lblH.SetBounds(170, 84, 50, 16)
        spnht.SetBounds(220, 81, 70, 20)
        For Each spn As SpinEdit In New SpinEdit() {spnwd, spnht}
            spn.Properties.IsFloatValue = True
            spn.Properties.Increment = 0.1D
            spn.Properties.MinValue = 1
            spn.Properties.MaxValue = 200
        Next
        spnwd.EditValue = 8.5D
        spnht.EditValue = 11D
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(172, 134, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(253, 134, 75, 24)
        Controls.AddRange(New Control() {grpPagesize, cmbpapersize, lblW, spnwd, lblH, spnht, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler grpPagesize.SelectedIndexChanged, Sub() ShowChoice()
        ShowChoice()
    End Sub

    Private Sub ShowChoice()
        cmbpapersize.Enabled = grpPagesize.SelectedIndex = 0
        spnwd.Enabled = grpPagesize.SelectedIndex = 1
        spnht.Enabled = spnwd.Enabled
    End Sub

End Class
