' Lets the user add a diagonal watermark to a PDF, block editing or printing, and set an open
' password, then email the result or save a copy. One shared PdfDocumentProcessor holds the
' document. IsPDFPasswordProtected is the only place that loads it, reading the file at
' pdfFileSource, and the PasswordRequested handler raises a flag during that load. Both buttons
' run Validation, then PsswdProtectPDF, which draws any watermark into the loaded document and
' writes the encrypted result back to the source path before it is attached or copied. The
' check-box handlers keep the option controls consistent, for example tying a watermark to an
' editing restriction.
Imports DevExpress.Pdf
Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain

Public Class frmPasswordProtectPDF
    ''' <summary>
    ''' Full path of the PDF passed to the constructor. It is both the file loaded for inspection
    ''' and, rebuilt from its parts, the path every protected save writes to.
    ''' </summary>
    Private pdfFileSource As String
    ''' <summary>
    ''' Declared WithEvents so documentProcessor_PasswordRequested is wired to it. Watermarking and
    ''' every encrypted save work on whatever document this processor currently has loaded.
    ''' </summary>
    Private WithEvents documentProcessor As New PdfDocumentProcessor
    ''' <summary>
    ''' Set to True only by the PasswordRequested handler while a document loads.
    ''' IsPDFPasswordProtected reads it and resets it.
    ''' </summary>
    Private isFileEncrypted As Boolean = False
    ''' <summary>
    ''' Public so the caller can tell a real save from a cancelled one, because btnSaveAs_Click
    ''' returns DialogResult.OK either way.
    ''' </summary>
    Public blnSaveSuccessful As Boolean = False

    Public Sub New(ByVal srcFilepath As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pdfFileSource = srcFilepath
    End Sub

    ''' <summary>
    ''' Starts with every dependent input disabled. The check-box handlers enable each input only
    ''' when its option is ticked.
    ''' </summary>
    Private Sub frmPasswordProtectPDF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            txtPassword.Enabled = False
            chkEditing.Enabled = False
            chkPrinting.Enabled = False
            txtWatermark.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A watermark always comes with an editing restriction. Ticking it forces Restrict and Editing
    ''' on, and unticking it undoes what was forced while keeping a Printing restriction the user
    ''' chose.
    ''' </summary>
    Private Sub chkWatermark_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWatermark.CheckedChanged
        Try
            If chkWatermark.Checked Then
                txtWatermark.Enabled = True
                txtWatermark.Focus()
                ' Setting chkRestrict.Checked fires chkRestrict_CheckedChanged, which enables
                ' Editing and Printing. The two lines that disable them must therefore come after
                ' it, or they would be undone.
                If chkRestrict.Checked = False Then
                    chkRestrict.Checked = True
                    chkEditing.Checked = True
                    chkRestrict.Enabled = False
                    chkEditing.Enabled = False
                    chkPrinting.Enabled = False
                ElseIf chkRestrict.Checked And chkPrinting.Checked And chkEditing.Checked Then
                    chkRestrict.Checked = True
                    chkRestrict.Enabled = True
                ElseIf chkRestrict.Checked And chkPrinting.Checked Then
                    chkRestrict.Checked = True
                    chkEditing.Checked = True
                    chkEditing.Enabled = False
                Else
                    chkEditing.Checked = True
                    chkRestrict.Enabled = True
                    chkEditing.Enabled = False
                End If
            Else
                txtWatermark.Enabled = False
                txtWatermark.Text = ""
                ' Restrict, Printing and Editing were all ticked. Only the forced Editing is
                ' cleared, and the Printing restriction stays.
                If chkRestrict.Checked And chkPrinting.Checked And chkEditing.Checked Then
                    chkRestrict.Checked = True
                    chkRestrict.Enabled = True
                    chkEditing.Enabled = True
                    chkEditing.Checked = False
                ElseIf chkRestrict.Checked And chkPrinting.Checked Then
                    chkRestrict.Checked = True
                    chkEditing.Checked = False
                    chkRestrict.Enabled = True
                    chkEditing.Enabled = True
                ElseIf chkRestrict.Checked And chkEditing.Checked Then
                    chkRestrict.Checked = False
                    chkEditing.Checked = False
                    chkRestrict.Enabled = True
                    chkEditing.Enabled = False
                    chkPrinting.Enabled = False
                Else
                    chkRestrict.Checked = False
                    chkEditing.Checked = False
                    chkRestrict.Enabled = True
                    chkEditing.Enabled = False
                    chkPrinting.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Example: pdfFileSource "C:\Docs\report.pdf" gives tempPdfpath "C:\Docs\tempFile.pdf" and
    ''' filesToAttach "C:\Docs\report.pdf". The protected document overwrites the source file, and
    ''' that same file is attached.
    ''' </summary>
    Private Sub btnEmailPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmailPDF.Click
        Try
            If Validation() = False Then Return
            Dim tempPdfpath As String = Path.GetDirectoryName(pdfFileSource) + "\tempFile.pdf"
            Dim filesToAttach As String = Path.GetDirectoryName(pdfFileSource) + "\" + Path.GetFileNameWithoutExtension(pdfFileSource) + Path.GetExtension(pdfFileSource)
            If PsswdProtectPDF(tempPdfpath, filesToAttach) Then
                Dim files As New List(Of String)
                files.Add(filesToAttach)
                ' The EmailClient user setting picks the sender: 0 means
                ' CreateEmailWithSignatureAndAttachments and 1 means Simple MAPI. Any other value
                ' sends nothing.
                If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EmailClient, Nothing)) = 0 Then
                    objMain.CreateEmailWithSignatureAndAttachments("", "", files)
                ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EmailClient, Nothing)) = 1 Then
                    objMain.SendMailUsingSimpleMapi(Nothing, Nothing, "", "", files)
                End If
            End If
            ' Runs whether or not protection succeeded, and closes the modal dialog with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the source file into the shared processor from an in-memory copy of its bytes. If the
    ''' PDF is encrypted, the loader raises PasswordRequested, which sets isFileEncrypted.
    ''' </summary>
    Public Function IsPDFPasswordProtected() As Boolean
        Try
            Try
                documentProcessor.LoadDocument(New MemoryStream(File.ReadAllBytes(pdfFileSource)))
            Catch ex As Exception
                WriteLog(ex.ToString)
                documentProcessor.CloseDocument()
            End Try
            If isFileEncrypted Then
                XtraMessageBox.Show(Message("A718"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Resets the flag so that a later check starts from False.
                isFileEncrypted = False
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the loaded document with modification NotAllowed, AES128, and a fresh GUID as owner
    ''' password that is kept nowhere. It sets no user password, so the file still opens freely.
    ''' </summary>
    Private Sub RestrictEditing(ByVal file As String)
        Try
            Dim encryptionOptions As New PdfEncryptionOptions()
            encryptionOptions.ModificationPermissions = PdfDocumentModificationPermissions.NotAllowed
            encryptionOptions.OwnerPasswordString = Guid.NewGuid().ToString()
            encryptionOptions.Algorithm = PdfEncryptionAlgorithm.AES128
            documentProcessor.SaveDocument(file, New PdfSaveOptions With {.EncryptionOptions = encryptionOptions})
            documentProcessor.CloseDocument()
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the options in a fixed order: watermark first, then restrictions, then the user
    ''' password. The later save reuses the same encryptionOptions, so a password save keeps any
    ''' restriction flags set before it and overwrites the earlier restricted file. Returns False
    ''' only when an exception is thrown.
    ''' </summary>
    Private Function PsswdProtectPDF(ByVal tempFile As String, ByVal finalFile As String) As Boolean
        Try
            ' AddWatermark draws into the loaded document and writes it to tempFile. The watermark
            ' therefore stays in memory and appears in any later save to finalFile.
            If chkWatermark.Checked And txtWatermark.Text <> "" Then
                If AddWatermark(txtWatermark.Text.Trim, documentProcessor, tempFile) Then
                    ' When a watermark is the only option left, RestrictEditing locks editing and
                    ' the method returns early. The Finally block still runs.
                    If chkEditing.Checked = False And chkPsswd.Checked = False And chkPrinting.Checked = False Then
                        RestrictEditing(finalFile)
                        Return True
                    End If
                End If
            End If
            Dim encryptionOptions As New PdfEncryptionOptions()

            If chkRestrict.Checked Then
                If chkPrinting.Checked Then
                    ' With a watermark, printing restriction also locks editing and switches to
                    ' AES128. Without one, the default algorithm is kept.
                    If chkWatermark.Checked Then
                        encryptionOptions.ModificationPermissions = PdfDocumentModificationPermissions.NotAllowed
                        encryptionOptions.OwnerPasswordString = Guid.NewGuid().ToString()
                        encryptionOptions.Algorithm = PdfEncryptionAlgorithm.AES128
                    End If
                    encryptionOptions.PrintingPermissions = PdfDocumentPrintingPermissions.NotAllowed
                End If

                If chkEditing.Checked Then
                    encryptionOptions.ModificationPermissions = PdfDocumentModificationPermissions.NotAllowed
                End If
                ' Validation has already required Printing or Editing when Restrict is ticked. In
                ' that case this save always runs, with a new random owner password.
                If chkPrinting.Checked Or chkEditing.Checked Then
                    encryptionOptions.OwnerPasswordString = Guid.NewGuid().ToString()
                    documentProcessor.SaveDocument(finalFile, New PdfSaveOptions With {.EncryptionOptions = encryptionOptions})
                End If
            End If

            ' Setting UserPasswordString means the file needs this password to open. Any
            ' permissions already set on encryptionOptions are saved along with it.
            If chkPsswd.Checked And txtPassword.Text <> "" Then
                If chkWatermark.Checked Then
                    encryptionOptions.ModificationPermissions = PdfDocumentModificationPermissions.NotAllowed
                    encryptionOptions.OwnerPasswordString = Guid.NewGuid().ToString()
                    encryptionOptions.Algorithm = PdfEncryptionAlgorithm.AES128
                End If
                encryptionOptions.UserPasswordString = txtPassword.Text.Trim
                encryptionOptions.Algorithm = PdfEncryptionAlgorithm.AES128
                documentProcessor.SaveDocument(finalFile, New PdfSaveOptions With {.EncryptionOptions = encryptionOptions})
            End If
            documentProcessor.CloseDocument()
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            Try
                ' Deletes the intermediate watermark file unless it is the same path as the
                ' output, compared without regard to case. A failed delete is only logged, so the
                ' result of the method does not change.
                If Not String.Equals(tempFile, finalFile, StringComparison.OrdinalIgnoreCase) AndAlso File.Exists(tempFile) Then File.Delete(tempFile)
            Catch ex As Exception
                WriteLog(ex.ToString)
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Stamps Text diagonally, centred on each page. It is scaled to fill 90% of the page diagonal
    ''' and drawn in black with alpha 63 of 255, about 25% opacity. It then saves the whole document
    ''' to resultFileName.
    ''' </summary>
    Private Function AddWatermark(ByVal Text As String, ByVal docProcessor As PdfDocumentProcessor, ByVal resultFileName As String) As Boolean
        Try
            Dim fontName As String = "Arial Black"
            Dim emSize As Integer = 16
            ' GenericTypographic measures tightly around the glyphs. Centre alignment in both
            ' directions keeps the text centred in textRect.
            Dim stringFormat As PdfStringFormat = PdfStringFormat.GenericTypographic
            stringFormat.Alignment = PdfStringAlignment.Center
            stringFormat.LineAlignment = PdfStringAlignment.Center

            Using brush As New SolidBrush(Color.FromArgb(63, Color.Black)), font As New Font(fontName, emSize)
                For Each page As PdfPage In docProcessor.Document.Pages

                    Dim pageWidth As Single = CSng(page.CropBox.Width)
                    Dim pageHeight As Single = CSng(page.CropBox.Height)
                    ' Example: a 612 by 792 page has a diagonal of about 1000.9. Text measuring
                    ' 200 wide at 16 gives a scale of about 4.5, so it is drawn at about 72.
                    Dim watermarkWidth As Single = CSng(Math.Sqrt(pageWidth * pageWidth + pageHeight * pageHeight))
                    Using graphics As PdfGraphics = docProcessor.CreateGraphics()
                        Dim size As SizeF = graphics.MeasureString(Text, font)
                        Dim scale As Single = CSng(watermarkWidth * 0.9 / size.Width)
                        ' Moves the origin to the page centre, rotates -45 degrees, then shifts
                        ' back by half the scaled text size. The text's centre then sits on the
                        ' page centre.
                        graphics.TranslateTransform(CSng(pageWidth * 0.5), CSng(pageHeight * 0.5))
                        graphics.RotateTransform(-45)
                        graphics.TranslateTransform(CSng(-size.Width * scale * 0.5), CSng(-size.Height * scale * 0.5))
                        Using newFont As New Font(fontName, emSize * scale)
                            Dim textRect As New RectangleF(0, 0, size.Width * scale, size.Height * scale)
                            graphics.DrawString(Text, newFont, brush, textRect, stringFormat)
                        End Using
                        ' Passes 72 for both resolutions, matching the 72-per-inch units of the
                        ' CropBox sizes above. Drawing on the foreground places the watermark over
                        ' the page content.
                        graphics.AddToPageForeground(page, 72, 72)
                    End Using
                Next page
            End Using

            ' Saves without encryption options. Encryption is applied only by the later saves in
            ' PsswdProtectPDF.
            docProcessor.SaveDocument(resultFileName)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        Try
            If Validation() = False Then
                Return
            End If
            Dim tempPdfpath As String = Path.GetDirectoryName(pdfFileSource) + "\tempFile.pdf"
            Dim filesToAttach As String = Path.GetDirectoryName(pdfFileSource) + "\" + Path.GetFileNameWithoutExtension(pdfFileSource) + Path.GetExtension(pdfFileSource)
            If PsswdProtectPDF(tempPdfpath, filesToAttach) Then
                Dim saveFileDialog1 As New SaveFileDialog
                saveFileDialog1.Filter = "PDF files (*.pdf)|*.pdf"
                ' Only one filter is defined in the Filter string.
                saveFileDialog1.FilterIndex = 2
                saveFileDialog1.RestoreDirectory = True
                saveFileDialog1.FileName = Path.GetFileName(filesToAttach)
                If saveFileDialog1.ShowDialog = DialogResult.OK Then
                    ' Copies the already protected source file to the chosen path, replacing any
                    ' file that is there.
                    File.Copy(filesToAttach, saveFileDialog1.FileName, True)
                    blnSaveSuccessful = True
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
            ' Set on every path, including cancel or failed protection, which is why callers rely
            ' on blnSaveSuccessful.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks, in order: a password of at least 4 characters after trimming when Password is
    ''' ticked, at least one restriction when Restrict is ticked, and non-empty watermark text. The
    ''' first failure shows its message and returns False.
    ''' </summary>
    Private Function Validation() As Boolean
        Try
            If chkPsswd.Checked Then
                If String.IsNullOrEmpty(txtPassword.Text.Trim()) Then
                    XtraMessageBox.Show(Message("A714"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                ElseIf txtPassword.Text.Trim.Length < 4 Then
                    XtraMessageBox.Show(Message("A716"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            If chkRestrict.Checked AndAlso Not (chkPrinting.Checked Or chkEditing.Checked) Then
                XtraMessageBox.Show("Please select at least one restriction option.", DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If chkWatermark.Checked Then
                If String.IsNullOrEmpty(txtWatermark.Text.Trim()) Then
                    XtraMessageBox.Show(Message("A715"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                Else
                    Return True
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape closes the form, and the key is still passed to the base handler.
        If keyData = Keys.Escape Then
            Me.Close()
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub txtPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPassword.Validating
    End Sub

    ''' <summary>
    ''' Only records that the loader asked for a password and supplies none. IsPDFPasswordProtected
    ''' treats this as the file already being encrypted.
    ''' </summary>
    Private Sub documentProcessor_PasswordRequested(ByVal sender As Object, ByVal e As PdfPasswordRequestedEventArgs) Handles documentProcessor.PasswordRequested
        Try
            isFileEncrypted = True
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Releases any document still held by the shared processor when the form closes.
    ''' </summary>
    Private Sub frmPasswordProtectPDF_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            documentProcessor.CloseDocument()
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Editing and Printing are only meaningful under Restrict. Unticking Restrict clears and
    ''' disables both, which is what the watermark handler relies on when it unticks Restrict.
    ''' </summary>
    Private Sub chkRestrict_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRestrict.CheckedChanged
        Try
            If chkRestrict.Checked Then
                chkEditing.Enabled = True
                chkPrinting.Enabled = True
            Else
                chkEditing.Enabled = False
                chkEditing.Checked = False
                chkPrinting.Enabled = False
                chkPrinting.Checked = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unticking clears the password so that no stale text remains for a later run.
    ''' </summary>
    Private Sub chkPsswd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPsswd.CheckedChanged
        Try
            If chkPsswd.Checked Then
                txtPassword.Enabled = True
                txtPassword.Focus()
            Else
                txtPassword.Enabled = False
                txtPassword.Text = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

End Class
