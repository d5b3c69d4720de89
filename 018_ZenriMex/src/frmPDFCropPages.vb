Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

''' <summary>
''' What the PDF editor crops: the pages (all, or a typed range such as "1-3,5") and the margins
''' cut off each side (typed in inches, handed on in points, 72 to the inch). Written from its
''' caller, the PDF editor's Crop (New(blnAllPages); strPageList, Topmargin, leftmargin,
''' bottommargin, rightmargin).
''' </summary>
Public Class frmPDFCropPages
    Inherits XtraForm

    ''' <summary>The pages to crop ("" for all).</summary>
    Public strPageList As String = ""
    Public Topmargin As Double
    Public leftmargin As Double
    Public bottommargin As Double
    Public rightmargin As Double
    Friend ReadOnly rdoPages As New RadioGroup
    Friend ReadOnly txtPages As New TextEdit
    Friend ReadOnly spnTop As New SpinEdit
    Friend ReadOnly spnLeft As New SpinEdit
    Friend ReadOnly spnBottom As New SpinEdit
    Friend ReadOnly spnRight As New SpinEdit
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    ''' <summary>blnAllPages: every page is cropped (no pages are asked for).</summary>
    Public Sub New(ByVal blnAllPages As Boolean)
        Text = strDVTitleClient & " - Crop pages"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(340, 200)
        rdoPages.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "All pages"), New RadioGroupItem(1, "Pages (e.g. 1-3,5)")})
        rdoPages.SetBounds(12, 10, 150, 50)
        rdoPages.SelectedIndex = 0
        rdoPages.Enabled = Not blnAllPages
        txtPages.SetBounds(170, 36, 158, 20)
        txtPages.Enabled = False
        Dim captions() As String = {"Top:", "Left:", "Bottom:", "Right:"}
        Dim spins() As SpinEdit = {spnTop, spnLeft, spnBottom, spnRight}
        For i As Integer = 0 To 3
            Dim lbl As New LabelControl With {.Text = captions(i)}
            lbl.SetBounds(30 + (i Mod 2) * 150, 76 + (i \ 2) * 30, 50, 16)
            spins(i).SetBounds(80 + (i Mod 2) * 150, 73 + (i \ 2) * 30, 70, 20)
            spins(i).Properties.IsFloatValue = True
            spins(i).Properties.Increment = 0.1D
            spins(i).Properties.MinValue = 0
            spins(i).Properties.MaxValue = 20
            spins(i).EditValue = 0D
            Controls.AddRange(New Control() {lbl, spins(i)})
        Next
        btnOK.Text = "OK"
        btnOK.SetBounds(172, 164, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(253, 164, 75, 24)
        Controls.AddRange(New Control() {rdoPages, txtPages, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler rdoPages.SelectedIndexChanged, Sub() txtPages.Enabled = (rdoPages.SelectedIndex = 1)
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        If rdoPages.SelectedIndex = 1 AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(txtPages.Text.Trim, "^\d+(-\d+)?(,\d+(-\d+)?)*$") Then
            XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtPages.Focus()
            Exit Sub
        End If
        strPageList = If(rdoPages.SelectedIndex = 1, txtPages.Text.Trim, "")
        Topmargin = CDbl(spnTop.EditValue) * 72
        leftmargin = CDbl(spnLeft.EditValue) * 72
        bottommargin = CDbl(spnBottom.EditValue) * 72
        rightmargin = CDbl(spnRight.EditValue) * 72
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
