' Exports the open PDF's pages as image files and builds multi-page TIFFs from them. The export
' handler has the viewer render each page to a scratch bitmap and then saves it in the chosen
' format. For TIFF, the pages go to a temp folder first, and mergeTiffPages then joins them using
' the codec and encoder parameter fields that assignEncoder fills once. The remaining handlers
' apply font colour to a selected text object and toggle the docked profile and notes panels. They
' also save or cancel profile edits and mirror them to the main form, log audit events, and copy
' the saved working file to a user-chosen path.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking
Imports VSPDFEditorX
Imports System.IO
Imports System.Runtime.InteropServices
Imports DVCommon

Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Export-Image"
    ''' <summary>
    ''' Renders every page and writes one file per page, suffixed with its page number. For example,
    ''' choosing C:\out\doc.png for a 3-page document gives doc1.png, doc2.png and doc3.png in
    ''' C:\out. For TIFF, the pages go to the temp subfolder instead and are merged into the single
    ''' chosen file afterwards.
    ''' </summary>
    Private Sub btnAllExportImage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnexprtJPGall.ItemClick, btnAllExportImage.ItemClick
        Try
            Dim ofdlg As New SaveFileDialog

            ' The format comes from the extension of the typed or chosen name, not from the filter
            ' index, so the filter only guides the user.
            ofdlg.Filter = "JPEG Files(*.jpg)|*.jpg|Bitmap(*.bmp)|*.bmp|Png Files(*.png)|*.png|Icon Files(*.ico)|*.ico|Gif Files(*.gif)|*.gif|Tiff Files(*.tiff)|*.tiff"
            ofdlg.DefaultExt = "Jpg"
            If ofdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim StrImgFormat As System.Drawing.Imaging.ImageFormat
                ' Extensions not listed, such as ".TIF" or ".JPEG", fall through to Case Else and
                ' are written as JPEG.
                Select Case Path.GetExtension(ofdlg.FileName).ToUpper(Cl_En)
                    Case ".JPG"
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                    Case ".PNG"
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Png
                    Case ".ICO"
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Icon
                    Case ".GIF"
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Gif
                    Case ".BMP"
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Bmp
                    Case ".TIFF"
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Tiff
                        ' The TIFF encoder fields must be filled before mergeTiffPages runs,
                        ' because the merge reads them. assignEncoder returns early after its
                        ' first successful call.
                        assignEncoder()
                    Case Else
                        StrImgFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                End Select
                ' The temp subfolder holds the per-page scratch bitmap and, for TIFF, the
                ' intermediate page files.
                If Not Directory.Exists(Path.GetTempPath() & "\Melranex") Then
                    Directory.CreateDirectory(Path.GetTempPath() & "\Melranex")
                    Application.DoEvents()
                End If
                WaitCursor()
                Dim intCur As Int16
                ' The loop moves CurrentPage through every page, so the page the user was viewing
                ' is saved here and restored in the Finally below.
                intCur = AxVSPDFEdit1.CurrentPage
                ' The form is disabled because Application.DoEvents pumps messages during the
                ' loop, and user input could otherwise change the document mid-export.
                Me.Enabled = False
                WaitDialogFrm(My.Resources.Exporting_files, Nothing)
                Dim i As Integer
                Dim SourceFiles() As String
                ' beginUpdate is paired with endUpdate in the inner Finally, so page switching is
                ' batched even if a save fails.
                AxVSPDFEdit1.beginUpdate()
                Try
                ' Pages are 1-based. With pageCount 0 the loop does not run and SourceFiles stays
                ' Nothing.
                For i = 1 To AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.CurrentPage = i
                    ' Every page overwrites the same scratch file. The Bitmap opened from it in
                    ' the previous pass keeps the file locked until it is disposed, which is why
                    ' the Finally below disposes it each time.
                    AxVSPDFEdit1.savePageAsBitmap(Path.GetTempPath() & "\Melranex\" + "pdfExp.bmp")
                    Application.DoEvents()
                    Dim bmpImage1 As New System.Drawing.Bitmap(Path.GetTempPath() & "\Melranex\pdfExp.bmp")
                    Try
                    ' The TIFF branch keeps the chosen extension on each temp page name and
                    ' records the name for the merge step.
                    If Path.GetExtension(ofdlg.FileName).ToUpper(Cl_En) = ".TIFF" Then
                        bmpImage1.Save(Path.GetTempPath() & "\Melranex\" + Path.GetFileNameWithoutExtension(ofdlg.FileName) & i.ToString & Path.GetExtension(ofdlg.FileName), Imaging.ImageFormat.Jpeg)
                        ' The array grows by one slot per page, so slot i-1 holds page i in page
                        ' order, the order mergeTiffPages keeps.
                        ReDim Preserve SourceFiles(i - 1)
                        SourceFiles(i - 1) = Path.GetTempPath() & "\Melranex\" & Path.GetFileNameWithoutExtension(ofdlg.FileName) & i.ToString & Path.GetExtension(ofdlg.FileName)
                    Else
                        If Path.GetExtension(ofdlg.FileName).ToUpper(Cl_En) = ".ICO" Then
                            ' Icons are written through saveAsIcon, which builds an Icon from the
                            ' bitmap's handle rather than calling Bitmap.Save.
                            saveAsIcon(bmpImage1, Path.GetDirectoryName(ofdlg.FileName) & "\" & Path.GetFileNameWithoutExtension(ofdlg.FileName) & i.ToString & Path.GetExtension(ofdlg.FileName))
                        Else
                            bmpImage1.Save(Path.GetDirectoryName(ofdlg.FileName) & "\" & Path.GetFileNameWithoutExtension(ofdlg.FileName) & i.ToString & Path.GetExtension(ofdlg.FileName), StrImgFormat)
                        End If
                    End If
                    Application.DoEvents()
                    Finally
                        bmpImage1.Dispose()
                    End Try
                Next
                Finally
                    AxVSPDFEdit1.endUpdate()
                    ' Restores the page the user had open, even when the export failed partway.
                    AxVSPDFEdit1.CurrentPage = intCur
                End Try
                ' The merge runs only after all pages are written and the viewer has left update
                ' mode.
                If Path.GetExtension(ofdlg.FileName).ToUpper(Cl_En) = ".TIFF" Then
                    mergeTiffPages(SourceFiles, ofdlg.FileName)
                End If
            End If
            ' Only the normal path reaches this Dispose; an exception skips it.
            ofdlg.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Re-enables the form and clears the wait dialog and cursor on every path, including
            ' errors.
            Me.Enabled = True
            WaitDialogFormClose(False)
            DefaultCursorSB()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one multi-page TIFF from the given files, in order. The first file is saved with
    ''' MultiFrame, each later file is appended with FrameDimensionPage, and a final Flush closes
    ''' the file. For example, 3 files give one Save, two SaveAdd calls in the loop, and one
    ''' flushing SaveAdd. This relies on assignEncoder having filled the shared codec and parameter
    ''' sets. Any exception is logged and shown to the user, and the function returns False.
    ''' </summary>
    Public Function mergeTiffPages(ByVal sourceFiles() As String, ByVal targetFile As String) As Boolean

        Dim success As Boolean = False
        Dim primaryImage As System.Drawing.Image = Nothing
        Dim addImage As System.Drawing.Image = Nothing
        Try
            ' Exit function if there is only one source image file specified since the
            ' merge can't occur
            If sourceFiles.Length = 1 Then
                ' Re-encode the single page as TIFF per corresponding parameters
                primaryImage = System.Drawing.Image.FromFile(sourceFiles(0))
                primaryImage.Save(targetFile, System.Drawing.Imaging.ImageFormat.Tiff)
                ' A single page needs no merge and skips the shared encoder parameters. The target is
                ' overwritten if it exists.
                Return True
            End If

            ' Determine the number of images to be merged
            Dim numSourceFiles As Integer = sourceFiles.Length

            ' Create an Image object to hold the primary image
            primaryImage = System.Drawing.Image.FromFile(sourceFiles(0))

            ' Save primary image to output file with appropriate encoder and parameters
            primaryImage.Save(targetFile, tifImageCodecInfo, tifEncoderParametersPage1)

            ' Prepare for loop that traverses through each additional image
            ' and add it to the primary image by first adding the image to
            ' the file and then saving.
            Dim i As Integer
            ' Starts at index 1 because index 0 was already saved as the primary frame. For 4
            ' files, indexes 1 to 3 are appended.
            For i = 1 To numSourceFiles - 1
                ' Create an Image object to hold each of the source images
                addImage = System.Drawing.Image.FromFile(sourceFiles(i))

                ' Add a page to the multiple tiff page
                primaryImage.SaveAdd(addImage, tifEncoderParametersPageX)

                ' Prevent resource leaks
                addImage.Dispose()
            Next

            ' The image pages have now been added to the Image object.
            ' A final call to primaryImage.SaveAdd() with the flush parameter
            ' is needed in order to close the multiple-page tiff properly and
            ' flush the image.  Neglecting to do this will leave the tiff
            ' in a corrupted state, resulting in lost images and an inability
            ' to add any additional pages..
            primaryImage.SaveAdd(tifEncoderParametersPageLast)

            ' Prevent resource leaks
            primaryImage.Dispose()
            ' success is set only after the flushing SaveAdd returns, so any failure before it
            ' leaves the result False.
            success = True

        Catch ex As Exception
            ' The error is written to the console and the log and shown in a message box, and then
            ' the function returns False instead of throwing.
            Console.WriteLine(ex.Message)
            WriteLog(ex.ToString)
            XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
            success = False
        Finally
            ' Covers the early single-page return and exceptions. On the normal path both images
            ' were already disposed above, and disposing them again is harmless.
            If addImage IsNot Nothing Then addImage.Dispose()
            If primaryImage IsNot Nothing Then primaryImage.Dispose()
        End Try

        ' The single-page path returns True earlier and does not reach this line.
        Return success

    End Function

    ''' <summary>
    ''' Frees an unmanaged icon handle. saveAsIcon uses it for the handle that Bitmap.GetHicon
    ''' creates.
    ''' </summary>
    Private Declare Auto Function DestroyIconHandle Lib "user32.dll" Alias "DestroyIcon" (ByVal hIcon As IntPtr) As Boolean

    Private Sub saveAsIcon(ByVal bmp As System.Drawing.Bitmap, ByVal fileName As String)
        ' GetHicon allocates a new icon handle. Icon.FromHandle does not take ownership of it, so
        ' it has to be destroyed explicitly.
        Dim hIcon As IntPtr = bmp.GetHicon()
        Try
            ' FileMode.Create overwrites an existing file. The Using block closes the stream and
            ' the Icon before the Finally destroys the handle.
            Using ico As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon), fs As New FileStream(fileName, FileMode.Create)
                ico.Save(fs)
            End Using
        Finally
            ' DestroyIcon is called only on the NT platform family.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                DestroyIconHandle(hIcon)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared TIFF codec and parameter fields that mergeTiffPages reads. The
    ''' encoderAssigned flag makes later calls return immediately.
    ''' </summary>
    Private Sub assignEncoder()
        Try
            ' Return immediately if encoder has previously been assigned
            If encoderAssigned Then Exit Sub

            ' First find a ImageCodeInfo object that has the MimeType "image/tiff"
            Dim info As System.Drawing.Imaging.ImageCodecInfo

            ' Scans all installed encoders. If more than one has the TIFF MIME type, the last
            ' match wins; if none match, tifImageCodecInfo keeps its previous value.
            For Each info In System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()

                If info.MimeType = "image/tiff" Then
                    tifImageCodecInfo = info
                End If
            Next

            ' These Encoder objects identify the parameter categories (save flag, compression,
            ' colour depth) that each EncoderParameter below is tied to.
            tifEncoderSaveFlag = System.Drawing.Imaging.Encoder.SaveFlag
            tifEncoderCompression = System.Drawing.Imaging.Encoder.Compression
            tifEncoderColorDepth = System.Drawing.Imaging.Encoder.ColorDepth

            ' Create the EncoderParameter objects
            tifEncoderParameterMultiFrame = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag,
                                                              Drawing.Imaging.EncoderValue.MultiFrame)
            tifEncoderParameterFrameDimensionPage = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, Drawing.Imaging.EncoderValue.FrameDimensionPage)
            tifEncoderParameterFlush = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, Drawing.Imaging.EncoderValue.Flush)
            tifEncoderParameterCompression = New System.Drawing.Imaging.EncoderParameter(tifEncoderCompression, Drawing.Imaging.EncoderValue.CompressionRle)
            tifEncoderParameterLastFrame = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, Drawing.Imaging.EncoderValue.LastFrame)
            tifEncoderParameter24BPP = New System.Drawing.Imaging.EncoderParameter(tifEncoderColorDepth, 24L)
            tifEncoderParameter1BPP = New System.Drawing.Imaging.EncoderParameter(tifEncoderColorDepth, 8L)

            ' Create three EncoderParameters objects with respective parameter counts
            tifEncoderParametersPage1 = New System.Drawing.Imaging.EncoderParameters(1)
            tifEncoderParametersPage1.Param(0) = tifEncoderParameterMultiFrame
            tifEncoderParametersPageX = New System.Drawing.Imaging.EncoderParameters(1)
            tifEncoderParametersPageX.Param(0) = tifEncoderParameterFrameDimensionPage
            tifEncoderParametersPageLast = New System.Drawing.Imaging.EncoderParameters(1)
            tifEncoderParametersPageLast.Param(0) = tifEncoderParameterFlush

            ' Set the encoder assigned flag to True
            encoderAssigned = True

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ' The rethrow reaches the export handler's Catch, which logs it, and the export stops.
            Throw ex
        End Try

    End Sub
#End Region
    
    ''' <summary>
    ''' Applies the picked colour as the fill colour of the current selection, but only when the
    ''' selection is a text object. Other object types are left unchanged.
    ''' </summary>
    Private Sub clrFont_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clrFont.EditValueChanged
        Try
            ' objpdf is a form-level field, and this call replaces whatever it held before.
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is VSPDFTextObj Then
                    Dim objText As VSPDFTextObj
                    objText = objpdf
                    ' ColorToUInteger converts the picker's Color into the unsigned integer colour
                    ' that the text object's fillColor takes.
                    objText.fillColor = ColorToUInteger(clrFont.EditValue)
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#Region "Profile Properties"
    ''' <summary>
    ''' Discards the pending profile edits, leaves edit mode and hides the edit buttons, then
    ''' restores the panel title that cmdEditProfile_Click cleared.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ProfileProperties1.Cancel_prop()
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If ProfileProperties1.dtProp.Rows.Count > 0 Then
                ' The ampersand is doubled so the caption shows it literally instead of treating
                ' it as a mnemonic marker. For example, "R&D" displays as "R&D".
                ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When the notes panel closes and the profile panel is also hidden, the whole dock panel is
    ''' hidden and both toggle buttons are unchecked.
    ''' </summary>
    Private Sub DocNotesWindow_ControlClosed() Handles DocNotesWindow.ControlClosed
        SplitterControl1.Visible = False
        If Not DocNotesWindow.Visible And ProfileWindow.Visible = False Then
            dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            btnShowDoc.Checked = False
            btnShowProfile.Checked = False
        Else
            btnShowDoc.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Hides the profile view. If the notes view is still shown, it is docked to fill the space the
    ''' profile view left.
    ''' </summary>
    Private Sub cmdCloseProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseProfile.Click
        Try
            ProfileWindow.Visible = False
            btnShowProfile.Checked = False
            If DocNotesWindow.Visible Then
                DocNotesWindow.Dock = DockStyle.Fill
            End If
            ' ProfileWindow was just hidden, so this test only checks whether the notes view is
            ' hidden too.
            If Not DocNotesWindow.Visible And ProfileWindow.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                btnShowProfile.Checked = False
                btnShowDoc.Checked = False
            End If
            SplitterControl1.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    
    ''' <summary>
    ''' The panel leaves edit mode only when save_Property reports success; after a failed save the
    ''' edit controls stay visible.
    ''' </summary>
    Private Sub btnSaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        Try
            If ProfileProperties1.save_Property() = True Then

                ProfileProperties1.AllowEdit = False
                btnCancel.Visible = False
                btnSaveProfile.Visible = False
                ProfileProperties1.Show_lkpProfile = False
                If ProfileProperties1.dtProp.Rows.Count > 0 Then
                    ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
                End If
                ' The main form's right-side profile panel is reloaded only when its focused row
                ' has the same PATH as this document, so the two views show the same profile.
                If objMain.gvActiveView.GetFocusedRowCellValue("PATH").ToString = strFullParentIDPath Then
                    objMain.ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
                    objMain.ProfPropRightPanel.GetLookupData(Path.GetFileName(strFullParentIDPath), True, False)
                    objMain.ProfPropRightPanel.AllowEdit = False
                    objMain.cmdEditProfile.Image = My.Resources.editProfile
                    objMain.cmdEditProfile.ToolTip = My.Resources.Profile_Hint
                    objMain.ProfPropRightPanel.Show_lkpProfile = False
                    If objMain.ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                        objMain.grpProfile.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(objMain.ProfPropRightPanel.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
                    End If
                    objMain.ProfPropRightPanel.RightPanelProfile = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Toolbar Events"
    ''' <summary>
    ''' Layout rules for the dock panel: with both profile and notes shown, notes dock at the bottom
    ''' with the splitter visible. With one shown, it fills the panel. With neither, the dock panel
    ''' is hidden.
    ''' </summary>
    Private Sub btnShowProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowProfile.CheckedChanged
        Try
            If btnShowProfile.Checked Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                If btnShowDoc.Checked Then
                    DocNotesWindow.Dock = DockStyle.Bottom
                    SplitterControl1.Visible = True
                Else
                    SplitterControl1.Visible = False
                End If
                ProfileWindow.Visible = True
            Else
                If btnShowDoc.Checked Then
                    DocNotesWindow.Dock = DockStyle.Fill
                    SplitterControl1.Visible = False
                Else
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If
                ProfileWindow.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors btnShowProfile_CheckedChanged from the notes side, using the same layout rules for
    ''' the shared dock panel.
    ''' </summary>
    Private Sub btnShowDoc_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowDoc.CheckedChanged
        Try
            If btnShowDoc.Checked Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                DocNotesWindow.Visible = True
                If btnShowProfile.Checked Then
                    SplitterControl1.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                Else
                    SplitterControl1.Visible = False
                    DocNotesWindow.Dock = DockStyle.Fill
                End If
            Else
                DocNotesWindow.Visible = False
                SplitterControl1.Visible = False
                If btnShowProfile.Checked = False Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unchecks both toggles when the user closes the dock panel, so the toolbar matches the closed
    ''' panel.
    ''' </summary>
    Private Sub dcProfileProp_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dcProfileProp.ClosedPanel
        Try
            btnShowDoc.Checked = False
            btnShowProfile.Checked = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode and shows the save and cancel buttons. The title is cleared while editing,
    ''' and the save or cancel handler restores it.
    ''' </summary>
    Private Sub cmdEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProfile.Click
        Try
            ProfileProperties1.Show_lkpProfile = True
            ProfileProperties1.AllowEdit = True
            btnSaveProfile.Visible = True
            btnCancel.Visible = True
            ProfileWindow.Text = ""
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies the edited notes to the main form's notes window, but only when the main grid's
    ''' focused row has the same PATH as this document.
    ''' </summary>
    Private Sub DocNotesWindow_NoteChanged() Handles DocNotesWindow.NoteChanged
        Try
            If objMain.gvActiveView.GetFocusedRowCellValue("PATH").ToString = strFullParentIDPath Then
                objMain.DocNoteWindow.Notes = DocNotesWindow.Notes
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "ProfileProperties Events"
    Private Sub ProfileProperties1_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles ProfileProperties1.AuditTrailProfileProperty
        Try
            ' Records each profile property change reported by the control as a ProfileChanged
            ' audit entry for that file id.
            AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub ProfileProperties1_SavePropertyColumns(ByVal fid As String, ByVal dt As System.Data.DataTable) Handles ProfileProperties1.SavePropertyColumns
        Try
            ' Forwards the control's property columns for the given file id to
            ' save_propval_column.
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "save as"
    ''' <summary>
    ''' Export requires READ right on the document. Without it the A49 message is shown and no
    ''' dialog opens.
    ''' </summary>
    Private Sub btnSaveAs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSaveAs.ItemClick
        Try
            If FileFolderRight(SEID, OWNERID, MainModule.RIGHT.READ, Path.GetFileName(strFullParentIDPath), Nothing) Then
                Dim SaveFile As New SaveFileDialog
                Dim strExtension As String
                SaveFile.Title = My.Resources.App_FolderBrowserDesc
                strExtension = Path.GetExtension(strfladrs)
                ' The filter is built from the working file's extension. For example, ".pdf" gives
                ' "PDF files (*.pdf)|*.pdf".
                SaveFile.Filter = strExtension.Substring(1).ToUpper(Cl_En) & " files (*" & strExtension & ")|*" & strExtension
                SaveFile.FileName = Path.GetFileName(strfladrs)
                If SaveFile.ShowDialog = DialogResult.OK Then
                    If SaveFile.FileName Is Nothing Then
                        Exit Sub
                    Else
                        Dim strpath As String = SaveFile.FileName
                        ' Target paths longer than 256 characters are refused with message A99
                        ' before anything is written.
                        If strpath.Length > 256 Then
                            XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        Me.UseWaitCursor = True
                        AxVSPDFEdit1.UseWaitCursor = True
                        Try
                            ' Pending edits are first saved into the working file strfladrs so the
                            ' copy below includes them. The wait cursors are reset in the Finally
                            ' even if the save throws.
                            AxVSPDFEdit1.SaveEx(strfladrs, VSPDFEditorX.TxVSPDFSaveMode.saveDefault)
                        Finally
                            AxVSPDFEdit1.UseWaitCursor = False
                            Me.UseWaitCursor = False
                        End Try
                        ClickSaveButton = True
                        ' Copies the saved working file to the chosen path, overwriting any
                        ' existing file, and the audit entry records that path.
                        File.Copy(strfladrs, strpath, True)
                        Application.DoEvents()
                        AddEvent(Path.GetFileName(strFullParentIDPath), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromClient, strpath), AuditAccess.Access, 2)
                    End If
                End If
                SaveFile.Dispose()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first free name of the form name_N.ext, where N starts at the form-level Counter
    ''' and goes up until no file exists. For example, report.pdf with Counter 1 and report_1.pdf
    ''' present increments Counter and returns report_2.pdf. Counter is not reset, so the next call
    ''' starts from the last value.
    ''' </summary>
    Private Function RenameExistingFile(ByVal filePath As String) As String
        Try
            Dim newPath As String
            newPath = Path.GetDirectoryName(filePath) & "\" & Path.GetFileNameWithoutExtension(filePath) & "_" & Counter & Path.GetExtension(filePath)
            If File.Exists(newPath) Then
                Counter = Counter + 1
                ' Each recursive call increments Counter once more. If an exception occurs, the
                ' function returns Nothing after logging.
                RenameExistingFile = RenameExistingFile(filePath)
                Exit Function
            Else
                RenameExistingFile = Path.GetDirectoryName(filePath) & "\" & Path.GetFileNameWithoutExtension(filePath) & "_" & Counter & Path.GetExtension(filePath)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class
