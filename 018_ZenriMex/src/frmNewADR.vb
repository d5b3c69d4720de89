' Lets the user bring in an image by importing a file or scanning from a TWAIN device, preview it,
' give it a name, and store it. Import and Scan both set the preview and strflnm, the file whose
' raw bytes will be saved. They also enable Save and switch the Close caption to Cancel. Save
' validates the name, then appends a row to the caller's table and sends the file bytes plus a PNG
' thumbnail to the ADD_ADR stored procedure. blnscan records whether strflnm is a scanner temp
' file that Save should delete.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain
Imports System.IO
Public Class frmNewADR
    ''' <summary>
    ''' The caller's table, set only by the table-taking constructor; Save adds rows to it, so the
    ''' form must be built with that constructor before saving.
    ''' </summary>
    Dim dtADR As DataTable
    Dim drow As DataRow
    ''' <summary>
    ''' True only while strflnm points at a scanned temp TIFF; import resets it so a user's own file
    ''' is never deleted by Save.
    ''' </summary>
    Dim blnscan As Boolean = False
#Region "REDDOT SCAN"
    ''' <summary>
    ''' Shared imaging object, licensed in Load and used by both PDF import and scanning.
    ''' </summary>
    Private oGdPictureImaging As New GdPicture.GdPictureImaging
    ''' <summary>
    ''' Path of the file stored as ADRFILE; set by import or scan and cleared after save or cancel.
    ''' </summary>
    Dim strflnm As String
    Private Sub btnImport_Click(sender As System.Object, e As System.EventArgs) Handles btnImport.Click
        Try
            If OFD1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                If OFD1.FileName.ToUpper(Cl_En).EndsWith("BMP") OrElse OFD1.FileName.ToUpper(Cl_En).EndsWith("JPG") OrElse OFD1.FileName.ToUpper(Cl_En).EndsWith("PNG") OrElse OFD1.FileName.ToUpper(Cl_En).EndsWith("TIFF") OrElse OFD1.FileName.ToUpper(Cl_En).EndsWith("TIF") OrElse OFD1.FileName.ToUpper(Cl_En).EndsWith("PDF") Then

                    Dim ioNewImageID As Integer
                    ' Raster images are used as they are, and the chosen file itself becomes
                    ' strflnm.
                    If OFD1.FileName.ToUpper(Cl_En).EndsWith(".PDF") = False Then
                        Dim oImageStream As Image = Image.FromFile(OFD1.FileName)
                        ' The loaded Image is copied into a new Bitmap so the preview survives
                        ' disposing the original, which releases the lock Image.FromFile keeps on
                        ' the file.
                        PictureEdit1.Image = New Bitmap(oImageStream)
                        'CACHE FILE
                        strflnm = OFD1.FileName
                        oImageStream.Dispose()
                    Else
                        Dim oPDF As New GdPicture.GdPicturePDF

                        oPDF.SetLicenseNumber("YOUR-GDPICTURE-PDF-LICENSE-KEY")
                        Dim retv As Integer
                        retv = oPDF.LoadFromFile(OFD1.FileName, False)
                        If retv = GdPicture.GdPictureStatus.OK Then
                            ' Renders the current page of the loaded PDF at 200 DPI into an
                            ' imaging id; a nonzero id counts as success.
                            ioNewImageID = oPDF.RenderPageToGdPictureImage(200, True)
                            If ioNewImageID Then
                                ' The rendered page is written as a TIFF in the temp folder, and
                                ' that TIFF path becomes strflnm, so a PDF is stored as a TIFF,
                                ' not as the original PDF.
                                oGdPictureImaging.TiffSaveAsMultiPageFile(ioNewImageID, Path.GetTempPath() & "\Melranex\ADR\ADRTIFF.tif", GdPicture.TiffCompression.TiffCompressionAUTO)
                                PictureEdit1.Image = (oGdPictureImaging.GetBitmapFromGdPictureImage(ioNewImageID))
                            End If
                            oGdPictureImaging.TiffCloseMultiPageFile(ioNewImageID)

                            oPDF.CloseDocument()
                            'CACHE FILE
                            strflnm = Path.GetTempPath() & "\Melranex\ADR\ADRTIFF.tif"
                        End If
                    End If
                    ' btnClose_Click reads this caption to decide between discarding and closing.
                    btnSave.Enabled = True
                    blnscan = False
                    btnClose.Text = My.Resources.ButtonCaptionCancel
                Else
                End If
            Else
            End If

        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub frmNewADR_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            oGdPictureImaging.SetLicenseNumberUpgrade("YOUR-GDPICTURE-LICENSE-KEY", "YOUR-GDPICTURE-UPGRADE-KEY")
            Me.Text = strDVTitleClient & " - " & Me.Text
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns False after showing a message and focusing the name box. The trimmed name must be
    ''' non-empty and at most 50 characters. It must also pass the Checkstring test against the
    ''' listed characters and must not start with a dot; for example, "  .scan" trims to ".scan" and
    ''' is rejected.
    ''' </summary>
    Private Function validations() As Boolean
        Try
            If txtName.Text.Trim = "" Then
                XtraMessageBox.Show(MainModule.Message("A244"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            End If
            If txtName.Text.Trim.Length > 50 Then
                XtraMessageBox.Show(MainModule.Message("A245"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            End If
            If Checkstring(txtName.Text, "/\:*?<>|""") = True OrElse txtName.Text.Trim.StartsWith(".") = True Then
                XtraMessageBox.Show(MainModule.Message("A62") & vbNewLine & "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim arrField As New ArrayList
        Dim arrvalue As New ArrayList
        Dim ms As New System.IO.MemoryStream
        Try
            WaitCursor()
            If validations() = False Then
            Else
                ' The same id goes into the grid row and the stored procedure call, so the two
                ' stay matched.
                Dim adrid As String = MainModule.GETMAXNO("ADR", "AD", 6)

                ' Columns are filled by position: selection flag, id, name, preview image and
                ' icon, so the caller's table must have that column order.
                drow = dtADR.NewRow
                drow(0) = False

                drow(1) = adrid


                drow(2) = txtName.Text

                drow(3) = PictureEdit1.Image
                drow(4) = My.Resources.icon_cross
                dtADR.Rows.Add(drow)

                ' ADD_ADR pairs fields and values by index, so arrvalue must be filled in the same
                ' order as arrField.
                arrField.Add("ADRID")
                arrField.Add("ADRNAME")

                arrField.Add("ADRFILE")
                arrField.Add("ADRTHUMBNAIL")
                arrvalue.Add(adrid)
                arrvalue.Add(txtName.Text)
                ' The bytes come from the imported file, the PDF-derived TIFF, or the scanned
                ' TIFF, whichever last set strflnm.
                Dim imagedBytes() As Byte = System.IO.File.ReadAllBytes(strflnm)
                arrvalue.Add(imagedBytes)
                Dim byteImage As Byte()
                ' The thumbnail is the preview re-encoded as PNG. The stream is rewound to 0
                ' before reading, because writing leaves the position at the end.
                PictureEdit1.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                byteImage = New Byte(CInt(ms.Length) - 1) {}
                ms.Position = 0
                ms.Read(byteImage, 0, System.Convert.ToInt32(ms.Length))
                ms.Close()
                arrvalue.Add(byteImage)
                objDB.storeProcedureNonQuery("ADD_ADR", arrField, arrvalue)
                btnSave.Enabled = False
                btnClose.Text = My.Resources.ButtonCaptionClose
                ' A scanned temp file is removed only after the stored procedure call has
                ' returned.
                If blnscan Then
                    File.Delete(strflnm)
                End If
                blnscan = False
                ' Clearing the fields readies the form for another entry, while Save stays
                ' disabled until a new image arrives.
                PictureEdit1.Image = Nothing
                txtName.Text = ""
                strflnm = ""
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the default TWAIN source with its own UI shown, automatic deskew on and a single
    ''' transfer. It saves the acquired page as an LZW TIFF in the temp scanner folder and shows it.
    ''' </summary>
    Private Sub btnScan_Click(sender As System.Object, e As System.EventArgs) Handles btnScan.Click
        Dim ioNewImageID As Integer
        Try
            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                Dim strfilename As String = "tmpADRfile.tif"

                strflnm = Path.GetTempPath() & "Melranex\Scanner\" & strfilename
                ' Marks strflnm as a temp file owned by this form, so Save deletes it after
                ' storing.
                blnscan = True
                oGdPictureImaging.TwainSetHideUI(False)
                oGdPictureImaging.TwainSetAutomaticDeskew(True)
                oGdPictureImaging.TwainSetMultiTransfer(False)
                ioNewImageID = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                If (ioNewImageID) Then
                    oGdPictureImaging.SaveAsTIFF(ioNewImageID, strflnm, GdPicture.TiffCompression.TiffCompressionLZW)
                    PictureEdit1.Image = New System.Drawing.Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(ioNewImageID))
                    btnSave.Enabled = True
                    btnClose.Text = My.Resources.ButtonCaptionCancel
                Else
                    XtraMessageBox.Show(MainModule.Message("A311"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                XtraMessageBox.Show(MainModule.Message("A312"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The source and manager are closed and the image id released whether or not
            ' acquisition worked. The preview holds its own Bitmap copy, so releasing the id does
            ' not blank it.
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)

            oGdPictureImaging.ReleaseGdPictureImage(ioNewImageID)
        End Try
    End Sub

#End Region
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Keeps a reference to the caller's table, so rows added by Save are visible to the caller.
    ''' </summary>
    Public Sub New(ByRef dtadr1 As DataTable)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        dtADR = dtadr1
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Under the Cancel caption, a confirmed A313 prompt discards the pending name and image
    ''' without saving and restores the Close caption. Otherwise the form closes.
    ''' </summary>
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Try
            If btnClose.Text = My.Resources.ButtonCaptionCancel Then
                If XtraMessageBox.Show(MainModule.Message("A313"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    btnSave.Enabled = False
                    btnClose.Text = My.Resources.ButtonCaptionClose
                    txtName.Text = ""
                    PictureEdit1.Image = Nothing
                    strflnm = ""
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Call WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
