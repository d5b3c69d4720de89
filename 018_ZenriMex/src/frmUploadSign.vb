' Dialog that lets the user pick an initials image and a signature image from disk. Each image is
' checked for exact pixel size, shown in its picture box, and stored with its file path in public
' fields. An accepted upload hides its upload button, and the matching clear link shows it again
' and empties the box. Save returns OK only when both boxes hold an image, and Close returns
' Cancel.
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmUploadSign
    ''' <summary>
    ''' Accepted bitmaps, set only by the upload handlers; New starts both at Nothing.
    ''' </summary>
    Public imginitial, imgSign As Image
    ''' <summary>
    ''' Full paths of the accepted signature and initials files.
    ''' </summary>
    Public strfilesign, strinisign As String
    Private Sub frmUploadSign_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub btnUploadInitial_Click(sender As Object, e As EventArgs) Handles btnUploadInitial.Click
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                ' The file is loaded before any check, so every rejection path disposes the bitmap
                ' before leaving.
                Dim bmp As Bitmap = CType(Image.FromFile(OpenFileDialog1.FileName), Bitmap)
                ' ToUpper makes the suffix test case-insensitive, so "a.Png" passes.
                If Not ((OpenFileDialog1.FileName.ToUpper.EndsWith(".PNG")) Or OpenFileDialog1.FileName.ToUpper.EndsWith(".JPG") Or OpenFileDialog1.FileName.ToUpper.EndsWith("JPEG")) Then
                    XtraMessageBox.Show(Message("A487"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bmp.Dispose()
                    Exit Sub
                End If
                ' Initials must be exactly 100 by 100 pixels; an image 100 wide and 120 high fails
                ' the height test and shows A466.
                If Not bmp.Height = 100 Or Not bmp.Width = 100 Then
                    XtraMessageBox.Show(Message("A466"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bmp.Dispose()
                    Exit Sub
                Else
                    strinisign = OpenFileDialog1.FileName
                    ' The same bitmap is stored in the field and shown in the box, so it is not
                    ' disposed on success.
                    imginitial = bmp
                    picInitals.Image = bmp
                    btnUploadInitial.Visible = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub btnUploadSign_Click(sender As Object, e As EventArgs) Handles btnUploadSign.Click
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim bmp As Bitmap = CType(Image.FromFile(OpenFileDialog1.FileName), Bitmap)
                ' The signature must be 250 wide and 100 high; a 100 by 250 image is rejected.
                ' Unlike initials, no file extension is checked.
                If Not bmp.Height = 100 Or Not bmp.Width = 250 Then
                    XtraMessageBox.Show(Message("A467"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bmp.Dispose()
                    Exit Sub
                Else
                    strfilesign = OpenFileDialog1.FileName
                    imgSign = bmp
                    picSign.Image = bmp
                    btnUploadSign.Visible = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        'default uploads and clears
        btnUploadSign.Visible = True : picSign.Image = Nothing
        ' The form opens with both upload buttons visible and both boxes empty.
        btnUploadInitial.Visible = True : picInitals.Image = Nothing
        imginitial = Nothing : imgSign = Nothing
    End Sub
    Private Sub hypClearInitial_Click(sender As Object, e As EventArgs) Handles hypClearInitial.Click
        Try
            ' Only the button and box are reset; imginitial and strinisign keep their last values.
            btnUploadInitial.Visible = True
            picInitals.Image = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub hypClearSign_Click(sender As Object, e As EventArgs) Handles hypClearSign.Click
        Try
            btnUploadSign.Visible = True
            picSign.Image = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Save tests the picture boxes, not the fields. The signature is checked first, so
            ' when both are missing only the signature prompt appears.
            If picSign.Image Is Nothing Then
                XtraMessageBox.Show(Me, "Select image for signature.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If picInitals.Image Is Nothing Then
                XtraMessageBox.Show(Me, "Select image for initials.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Setting DialogResult on a modally shown form closes it with that result.
            DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
