' Lets the user stamp a semi-transparent diagonal text watermark on a PDF and then email it or
' save a copy. IsPDFPasswordProtected loads the file into the shared documentProcessor, and the
' PasswordRequested handler marks it as encrypted. When the file is not encrypted, the document
' stays loaded, and both buttons pass that processor to AddWatermark. AddWatermark draws on every
' page and writes the result back over the source path. RestrictEditing then re-encrypts that file
' to forbid modification, before it is attached to an email or copied to a location the user
' picks.
Imports DevExpress.XtraEditors
Imports DevExpress.Pdf
Imports System.IO
Imports DVCommon.ModMain

Partial Public Class frmWatermarkPDF
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Path of the source PDF, which also serves as the output path, because the watermarked file
    ''' is written back to it.
    ''' </summary>
    Private pdfSrcFilePath As String
    ''' <summary>
    ''' Shared processor; IsPDFPasswordProtected is the only place it loads a document, and
    ''' AddWatermark reads that document and then closes it.
    ''' </summary>
    Private WithEvents documentProcessor As New PdfDocumentProcessor()
    ''' <summary>
    ''' Set only by the PasswordRequested handler, and cleared again by IsPDFPasswordProtected once
    ''' it has reported an encrypted file.
    ''' </summary>
    Private isFileEncrypted As Boolean = False
    ''' <summary>
    ''' Becomes True only after the Save As copy succeeds, so a caller can tell a completed save
    ''' from a cancelled one.
    ''' </summary>
    Public blnSaveSuccessful As Boolean = False

    Public Sub New(ByVal filePath As String)
        InitializeComponent()
        pdfSrcFilePath = filePath

    End Sub

    ' Determines the password protection of the PDF file
    Public Function IsPDFPasswordProtected() As Boolean
        ' A load failure is logged and the document closed, but the result then depends only on
        ' whether a password was requested during the attempt.
        Try
            Try
                documentProcessor.LoadDocument(pdfSrcFilePath)
            Catch ex As Exception
                WriteLog(ex.ToString())
                documentProcessor.CloseDocument()
            End Try
            If isFileEncrypted Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A718"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The flag is reset so that a later check is not affected by this file.
                isFileEncrypted = False
                Return True
            End If
            Return False
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Return False
        End Try
    End Function
    Private Sub frmWatermarkPDF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub
    Private Sub btnEmailPDF_Click(sender As Object, e As EventArgs) Handles btnEmailPDF.Click
        Try
            Dim resultFile As String
            ' The directory, name and extension are rebuilt from the source path, so for
            ' C:\docs\a.pdf the result is C:\docs\a.pdf and the source file is overwritten.
            resultFile = Path.GetDirectoryName(pdfSrcFilePath) & "\" & Path.GetFileNameWithoutExtension(pdfSrcFilePath) & Path.GetExtension(pdfSrcFilePath)
            If AddWatermark(txtWatermark.Text.Trim, documentProcessor, resultFile) Then
                RestrictEditing(resultFile)
                Dim attachment As New List(Of String)
                attachment.Add(resultFile)
                ' Setting 0 opens an Outlook message with signature and 1 uses Simple MAPI; any
                ' other value sends no email.
                If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DefaultEmailProgramOutlook, Nothing)) = 0 Then ' Outlook
                    objMain.CreateEmailWithSignatureAndAttachments("", "", attachment)
                ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DefaultEmailProgramOutlook, Nothing)) = 1 Then
                    objMain.SendMailUsingSimpleMapi(Nothing, Nothing, "", "", attachment)
                End If
            End If
            ' The dialog closes with OK even when the watermark step returned False.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception

            WriteLog(ex.ToString())
        End Try
    End Sub


    ' Set Document permission
    Private Sub RestrictEditing(ByVal file As String)
        Using processor As New PdfDocumentProcessor()
            processor.LoadDocument(file)
            ' Create options.      
            Dim options As PdfEncryptionOptions = New PdfEncryptionOptions()
            options.ModificationPermissions = PdfDocumentModificationPermissions.NotAllowed
            ' The owner password is a random GUID that is never stored, so the restriction cannot
            ' later be lifted with a known owner password; no user password is set here.
            options.OwnerPasswordString = Guid.NewGuid().ToString()
            options.Algorithm = PdfEncryptionAlgorithm.AES128
            ' Save the protected PDF.      
            Using output As New MemoryStream()
                ' The document is saved into memory and closed before the bytes are written,
                ' because the input and output are the same file.
                processor.SaveDocument(output, New PdfSaveOptions() With {.EncryptionOptions = options})
                processor.CloseDocument()
                System.IO.File.WriteAllBytes(file, output.ToArray())
            End Using
        End Using
    End Sub

    Private Sub btnSaveAs_Click(sender As Object, e As EventArgs) Handles btnSaveAs.Click
        Try
            Dim resultFile As String
            resultFile = Path.GetDirectoryName(pdfSrcFilePath) & "\" & Path.GetFileNameWithoutExtension(pdfSrcFilePath) & Path.GetExtension(pdfSrcFilePath)
            ' The wait dialog is closed on both the success path and the exception path.
            WaitDialogFrm(Nothing, Nothing)
            If AddWatermark(txtWatermark.Text.Trim, documentProcessor, resultFile) = True Then
                RestrictEditing(resultFile)
                Dim saveAsDialog As New SaveFileDialog()
                saveAsDialog.Filter = "PDF files (*.pdf)|*.pdf"
                saveAsDialog.FilterIndex = 2
                saveAsDialog.RestoreDirectory = True
                saveAsDialog.FileName = Path.GetFileName(resultFile)
                If saveAsDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The restricted file is copied to the chosen path, replacing any existing
                    ' file there.
                    File.Copy(resultFile, saveAsDialog.FileName, True)
                    blnSaveSuccessful = True
                End If
            End If
            WaitDialogFormClose(True)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WaitDialogFormClose(True)
            WriteLog(ex.ToString())
        End Try

    End Sub
    ' Add watermark text to a PDF document.
    Private Function AddWatermark(ByVal Text As String, ByVal pdfDocumentProcessor As PdfDocumentProcessor, ByVal resultFileName As String) As Boolean
        Try
            Dim fontName As String = "Arial Black"
            Dim fontSize As Integer = 16

            ' Specify the string format.
            Dim stringFormat As PdfStringFormat = PdfStringFormat.GenericTypographic
            stringFormat.Alignment = PdfStringAlignment.Center
            stringFormat.LineAlignment = PdfStringAlignment.Center

            ' An alpha of 63 out of 255 makes the black text roughly a quarter opaque.
            Using brush As New SolidBrush(Color.FromArgb(63, Color.Black))
                Using font As New Font(fontName, fontSize)
                    ' Draw the text for every PDF document page.
                    Dim document As PdfDocument = pdfDocumentProcessor.Document
                    For Each page As PdfPage In document.Pages
                        Dim pageWidth As Single = page.CropBox.Width
                        Dim pageHeight As Single = page.CropBox.Height
                        ' The crop-box diagonal is the length the text is fitted along, since the
                        ' text is drawn at 45 degrees.
                        Dim pdfPageSize As Single = CSng(Math.Sqrt(pageWidth * pageWidth + pageHeight * pageHeight))
                        Using graphics As PdfGraphics = pdfDocumentProcessor.CreateGraphics()
                            Dim textSize As SizeF = graphics.MeasureString(Text, font)

                            ' For an A4 crop box of 595 by 842 the diagonal is about 1031, so text
                            ' measuring 200 wide gets a scale of about 4.64 and a font size of
                            ' about 74, spanning 90 percent of the diagonal.
                            Dim scale As Single = CSng(pdfPageSize * 0.9 / textSize.Width)

                            ' Apply transformations to graphics.
                            graphics.TranslateTransform(pageWidth * 0.5F, pageHeight * 0.5F)
                            graphics.RotateTransform(-45F)
                            graphics.TranslateTransform(-textSize.Width * scale * 0.5F, -textSize.Height * scale * 0.5F)
                            Dim fontScale As Single = fontSize * scale
                            Using font2 As New Font(fontName, fontScale)
                                ' Specify the text area.
                                Dim rect As RectangleF = New RectangleF(0, 0, textSize.Width * scale, textSize.Height * scale)
                                ' Draw the text.
                                graphics.DrawString(Text, font2, brush, rect, stringFormat)
                            End Using
                            ' Add graphics to the page foreground.
                            graphics.AddToPageForeground(page, 72, 72)
                        End Using
                    Next page
                End Using
            End Using
            ' Save the result document.
            Using output As New MemoryStream()
                pdfDocumentProcessor.SaveDocument(output)
                ' Closing here leaves the shared processor with no document after a watermark has
                ' been applied.
                pdfDocumentProcessor.CloseDocument()
                File.WriteAllBytes(resultFileName, output.ToArray())
            End Using
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' Any failure, including an error while drawing a page, skips the save and makes the
            ' callers skip restriction, email and copy.
            Return False
        End Try
    End Function

    Private Sub txtWatermark_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtWatermark.Validating
        Try
            ' Whitespace-only text counts as empty, and cancelling keeps focus in the box.
            If String.IsNullOrEmpty(txtWatermark.Text.Trim) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A715"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Escape) Then
            ' The key is still passed to the base handler after the form closes.
            Me.Close()
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub documentProcessor_PasswordRequested(sender As Object, e As PdfPasswordRequestedEventArgs) Handles documentProcessor.PasswordRequested
        Try
            ' No password is supplied, so the only effect is to flag the file for
            ' IsPDFPasswordProtected.
            isFileEncrypted = True
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub frmWatermarkPDF_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' Releases whatever document the shared processor still holds when the form closes.
            documentProcessor.CloseDocument()
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

End Class
