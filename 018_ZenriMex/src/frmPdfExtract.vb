Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

''' <summary>
''' Extract or split options of the PDF editor: extract the current page, typed pages ("1-3,5") or
''' every N pages each into a document of its own, or split the document at a page (the pages
''' from there on become a new document); the vault folder the new documents go to (the
''' document's own folder at first) and their name (numbered from txtAuto for every N pages).
''' Written from its caller, the PDF editor's Split (New(page count, file name, blnSplitOnly,
''' folder id); rdgSplt, rgppgrng, txtpgrng, spnExtract, spnSplit, btnsave, strfldrnm,
''' mrufilename, lblDefaultFileName, txtAuto).
''' </summary>
Public Class frmPdfExtract
    Inherits XtraForm

    ''' <summary>The id path of the vault folder the new documents go to.</summary>
    Public strfldrnm As String = ""
    Friend ReadOnly rdgSplt As New RadioGroup
    Friend ReadOnly rgppgrng As New RadioGroup
    Friend ReadOnly txtpgrng As New TextEdit
    Friend ReadOnly spnExtract As New SpinEdit
    Friend ReadOnly spnSplit As New SpinEdit
    ''' <summary>The destination folder's name path (its button picks another folder).</summary>
    Friend ReadOnly btnsave As New ButtonEdit
    Friend ReadOnly mrufilename As New MRUEdit
    Friend ReadOnly lblDefaultFileName As New LabelControl
    Friend ReadOnly txtAuto As New TextEdit
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    ''' <summary>
    ''' intPageCount: the document's pages; strFileName: its file name (the new documents' name is
    ''' made from it); blnSplitOnly: only splitting is offered; strFolderID: the document's folder.
    ''' </summary>
    Public Sub New(ByVal intPageCount As Integer, ByVal strFileName As String, ByVal blnSplitOnly As Boolean, ByVal strFolderID As String)
        Text = strDVTitleClient & " - Extract / Split"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(440, 330)
        rdgSplt.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "Extract pages"), New RadioGroupItem(1, "Split the document at page")})
        rdgSplt.SetBounds(12, 10, 200, 50)
        rdgSplt.SelectedIndex = If(blnSplitOnly, 1, 0)
        rdgSplt.Enabled = Not blnSplitOnly
        spnSplit.SetBounds(220, 36, 70, 20)
        spnSplit.Properties.IsFloatValue = False
        spnSplit.Properties.MinValue = 1
        spnSplit.Properties.MaxValue = Math.Max(1, intPageCount)
        spnSplit.EditValue = Math.Min(2, Math.Max(1, intPageCount))
        rgppgrng.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "Current page"), New RadioGroupItem(1, "Pages (e.g. 1-3,5)"), New RadioGroupItem(2, "Every N pages into separate documents")})
        rgppgrng.SetBounds(30, 66, 240, 76)
        rgppgrng.SelectedIndex = 0
        txtpgrng.SetBounds(280, 92, 148, 20)
        spnExtract.SetBounds(280, 116, 70, 20)
        spnExtract.Properties.IsFloatValue = False
        spnExtract.Properties.MinValue = 1
        spnExtract.Properties.MaxValue = Math.Max(1, intPageCount)
        spnExtract.EditValue = 1
        Dim lblFolder As New LabelControl With {.Text = "Save in:"}
        lblFolder.SetBounds(12, 160, 80, 16)
        btnsave.SetBounds(96, 157, 332, 20)
        btnsave.Properties.ReadOnly = True
        Dim lblName As New LabelControl With {.Text = "File name:"}
        lblName.SetBounds(12, 190, 80, 16)
        mrufilename.SetBounds(96, 187, 220, 20)
        mrufilename.Text = Path.GetFileNameWithoutExtension(If(strFileName, "")) & "_1"
        Dim lblStart As New LabelControl With {.Text = "Number from:"}
        lblStart.SetBounds(322, 190, 70, 16)
        txtAuto.SetBounds(392, 187, 36, 20)
        txtAuto.Text = "1"
        lblDefaultFileName.SetBounds(96, 216, 332, 16)
        btnOK.Text = "OK"
        btnOK.SetBounds(272, 294, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(353, 294, 75, 24)
        Controls.AddRange(New Control() {rdgSplt, spnSplit, rgppgrng, txtpgrng, spnExtract, lblFolder, btnsave, lblName, mrufilename, lblStart, txtAuto, lblDefaultFileName, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        ' The document's own folder is where the new documents go unless another is picked.
        Dim arrPath() As String = GetPath(If(strFolderID, ""), "N").Split(">"c)
        If arrPath.Length > 1 Then
            strfldrnm = arrPath(0)
            btnsave.Text = arrPath(1)
        End If
        AddHandler btnsave.ButtonClick, AddressOf btnsave_ButtonClick
        AddHandler rdgSplt.SelectedIndexChanged, Sub() ShowChoices()
        AddHandler rgppgrng.SelectedIndexChanged, Sub() ShowChoices()
        AddHandler mrufilename.TextChanged, Sub() ShowChoices()
        AddHandler btnOK.Click, AddressOf btnOK_Click
        ShowChoices()
    End Sub

    ''' <summary>Only the boxes of the chosen way are open; the name the new document gets is shown.</summary>
    Private Sub ShowChoices()
        Dim blnExtract As Boolean = rdgSplt.SelectedIndex = 0
        rgppgrng.Enabled = blnExtract
        spnSplit.Enabled = Not blnExtract
        txtpgrng.Enabled = blnExtract AndAlso rgppgrng.SelectedIndex = 1
        spnExtract.Enabled = blnExtract AndAlso rgppgrng.SelectedIndex = 2
        txtAuto.Enabled = spnExtract.Enabled
        Dim strName As String = mrufilename.Text.Trim & ".pdf"
        lblDefaultFileName.Tag = strName
        lblDefaultFileName.Text = If(spnExtract.Enabled, mrufilename.Text.Trim & "-" & txtAuto.Text.Trim & ".pdf, ...", strName)
    End Sub

    Private Sub btnsave_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)
        Try
            Using objOpenVault As New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.*", "DV", True)
                objOpenVault.DefaultLocation = strfldrnm
                If objOpenVault.ShowDialog(Me) <> DialogResult.OK OrElse objOpenVault.arrIDPath.Count = 0 Then Exit Sub
                Dim arrPath() As String = GetPath(Path.GetFileName(objOpenVault.arrIDPath(0).ToString), "N").Split(">"c)
                If arrPath.Length > 1 Then
                    strfldrnm = arrPath(0)
                    btnsave.Text = arrPath(1)
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        If strfldrnm = "" OrElse Not Path.GetFileName(strfldrnm).StartsWith("FD") Then
            XtraMessageBox.Show(Me, Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If mrufilename.Text.Trim = "" OrElse mrufilename.Text.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            mrufilename.Focus()
            Exit Sub
        End If
        If rdgSplt.SelectedIndex = 0 AndAlso rgppgrng.SelectedIndex = 1 AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(txtpgrng.Text.Trim, "^\d+(-\d+)?(,\d+(-\d+)?)*$") Then
            XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtpgrng.Focus()
            Exit Sub
        End If
        If spnExtract.Enabled AndAlso Not IsNumeric(txtAuto.Text) Then
            txtAuto.Focus()
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
