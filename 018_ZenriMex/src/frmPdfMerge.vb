Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

''' <summary>
''' Picks a PDF to merge into the PDF editor's document (from the computer, or from the vault
''' where the document's folder is offered first), the pages of it to take (all, or a typed range
''' such as "1-3,5") and where they go (at the end, at the beginning, after or before the current
''' page, after the annotated page, or between the pages). Written from its caller, the PDF
''' editor's Merge (New(blnVaultOnly, folder id); strfladrs, RdgPgRng/txtPgRng/strPgRng, radgrpPos).
''' </summary>
Public Class frmPdfMerge
    Inherits XtraForm

    ''' <summary>The PDF to merge, on this computer (a vault document is fetched to the temporary folder).</summary>
    Public strfladrs As String = ""
    ''' <summary>The range for all pages (from the first to the last).</summary>
    Public strPgRng As String = "0-"
    Friend ReadOnly btnFile As New ButtonEdit
    Friend ReadOnly RdgPgRng As New RadioGroup
    Friend ReadOnly txtPgRng As New TextEdit
    Friend ReadOnly radgrpPos As New RadioGroup
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton
    Private ReadOnly strFolderID As String

    ''' <summary>blnVaultOnly: the PDF is picked in the vault only; strFolderID: the vault folder offered first.</summary>
    Public Sub New(ByVal blnVaultOnly As Boolean, ByVal strFolderID As String)
        Me.strFolderID = If(strFolderID, "")
        Text = strDVTitleClient & " - Merge PDF"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 330)
        Dim lblFile As New LabelControl With {.Text = "PDF file:"}
        lblFile.SetBounds(12, 15, 80, 16)
        btnFile.SetBounds(96, 12, 312, 20)
        btnFile.Properties.Buttons.Clear()
        If Not blnVaultOnly Then btnFile.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Ellipsis) With {.Tag = "LOCAL", .ToolTip = "From this computer"})
        btnFile.Properties.Buttons.Add(New EditorButton(ButtonPredefines.Glyph) With {.Caption = "Vault", .Tag = "VAULT", .ToolTip = "From the vault"})
        btnFile.Properties.ReadOnly = True
        Dim lblPages As New LabelControl With {.Text = "Pages:"}
        lblPages.SetBounds(12, 46, 80, 16)
        RdgPgRng.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "All pages"), New RadioGroupItem(1, "Pages (e.g. 1-3,5)")})
        RdgPgRng.SetBounds(96, 42, 180, 50)
        RdgPgRng.SelectedIndex = 0
        txtPgRng.SetBounds(282, 68, 126, 20)
        txtPgRng.Enabled = False
        Dim lblPos As New LabelControl With {.Text = "Insert:"}
        lblPos.SetBounds(12, 104, 80, 16)
        radgrpPos.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "At the end"), New RadioGroupItem(1, "At the beginning"),
                                                                  New RadioGroupItem(2, "After the current page"), New RadioGroupItem(3, "Before the current page"),
                                                                  New RadioGroupItem(4, "After the annotated page"), New RadioGroupItem(5, "Between the pages (one after each page)")})
        radgrpPos.SetBounds(96, 100, 312, 180)
        radgrpPos.SelectedIndex = 0
        btnOK.Text = "OK"
        btnOK.SetBounds(252, 294, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(333, 294, 75, 24)
        Controls.AddRange(New Control() {lblFile, btnFile, lblPages, RdgPgRng, txtPgRng, lblPos, radgrpPos, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler btnFile.ButtonClick, AddressOf btnFile_ButtonClick
        AddHandler RdgPgRng.SelectedIndexChanged, Sub() txtPgRng.Enabled = (RdgPgRng.SelectedIndex = 1)
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub btnFile_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)
        Try
            If Convert.ToString(e.Button.Tag) = "LOCAL" Then
                Using ofd As New OpenFileDialog With {.Filter = "PDF files (*.pdf)|*.pdf"}
                    If ofd.ShowDialog(Me) = DialogResult.OK Then
                        strfladrs = ofd.FileName
                        btnFile.Text = ofd.FileName
                    End If
                End Using
            Else
                Using objOpenVault As New OpenVault.frmOpenvault(strUserId, "ONLYFILES", "", False, "*.pdf")
                    objOpenVault.DefaultLocation = strFolderID
                    If objOpenVault.ShowDialog(Me) <> DialogResult.OK OrElse objOpenVault.arrIDPath.Count = 0 Then Exit Sub
                    Dim strID As String = Path.GetFileName(objOpenVault.arrIDPath(0).ToString)
                    Dim strName As String = Path.GetFileName(objOpenVault.arrNamePath(0).ToString)
                    If Not strName.ToUpper(Cl_En).EndsWith(".PDF") Then
                        XtraMessageBox.Show(Me, Message("A43"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    Dim strLocal As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"), strName)
                    Directory.CreateDirectory(Path.GetDirectoryName(strLocal))
                    If DownloadFile(strLocal, strID, False, False, Nothing, True, True) Then
                        strfladrs = strLocal
                        btnFile.Text = objOpenVault.arrNamePath(0).ToString
                    End If
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        If strfladrs = "" OrElse Not File.Exists(strfladrs) Then
            XtraMessageBox.Show(Me, Message("A43"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If RdgPgRng.SelectedIndex = 1 AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(txtPgRng.Text.Trim, "^\d+(-\d+)?(,\d+(-\d+)?)*$") Then
            XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtPgRng.Focus()
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
