' Backs part of a scanner form: stepping back through scanned documents, editing the displayed
' page image (negate, crop, freehand erase), adjusting the crop rectangle, and switching zone OCR
' and OCR language. Each edit works on the GdPicture image held in Main_image_id and shows it
' again in GdViewer1. Negate and crop also add a row to dtChanges and pass the page id to
' dvScan.UpdateImage so the document view picks up the new image. The erase, selection erase and
' zone OCR handlers call SetBlns before setting their own mode flag, and the handlers share
' strCurrentfilename, iCurrtentPageID, pkChangeid and those flags. Each handler catches its own
' exceptions, logs them with WriteLog, and shows them only when show_error is set.
Imports DVCommon.ModMain
Imports GdPicture
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' When blnmovedocposition is True, focus first moves to the previous document; otherwise the
    ''' focused document is just reloaded. In both cases MovePosition(First) runs before the focused
    ''' document and page are read, so the counters, the loaded file and the page caption all
    ''' describe that position.
    ''' </summary>
    Private Sub PrevDoc(ByVal blnmovedocposition As Boolean)
        Dim docid, totalpages As Integer
        Dim objDocDetails As DVImageViewer.DVViewer.DocDetails
        Try
            If blnmovedocposition Then dvScan.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.Previous)
            ResetTrackers()
            dvScan.MovePosition(DVImageViewer.DVViewer.MoveTo.First)
            docid = dvScan.GetFocusedDocInfo.DocId
            ' The total is the row count of the MASTER table and becomes the right side of the
            ' document counter. For example, CurrentDocIndx returning 3 with five MASTER rows
            ' gives the caption "3/5".
            totalpages = dsscan.Tables("MASTER").Rows.Count
            iCrntDoc = CurrentDocIndx(docid)
            ' The page counter is reset to 1 because the view was just moved to First, and
            ' tbstPageno is written with the same 1.
            iDoc_CrntPg = 1

            bstDoc.Caption = My.Resources.Scanner_bstDoc_Caption & " " & iCrntDoc & "/" & totalpages

            ' A zero Main_image_id means no image is loaded. Otherwise the old image is released
            ' first, because the next line overwrites the id and the old GdPicture image would
            ' otherwise stay allocated.
            If Main_image_id <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
            iDocPageCount = dvScan.GetFocusedDocumentPageCount

            ' CreateGdPictureImageFromFile returns 0 when the file cannot be loaded, and in that
            ' case the viewer is not asked to display anything.
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            tbstPageno.Caption = My.Resources.App_Page & ": 1/" & iDocPageCount
            enable_Disable_prevNext()
            ' The profile fields are refreshed only while DockPanel2 is visible, blnscanProf is
            ' set and at least one document is selected; only the first selected document is used.
            If DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                If blnscanProf Then
                    arr = dvScan.GetSelectedDocInfo
                    If arr.Count <> 0 Then
                        objDocDetails = arr(0)
                        ' blnupdating is True while the profile controls are being written and is
                        ' set back to False right after.
                        blnupdating = True

                        ' Index 1 of rdgScanner selects the batch profile controls; any other
                        ' index fills the simple profile controls.
                        If rdgScanner.SelectedIndex = 1 Then
                            ' Batch type scan data
                            profpropbat.getFileDetailsprofiledata(objDocDetails.DocId)
                            txtBatDesc.Text = profpropbat.Desc
                            txtBatName.Text = profpropbat.FileName
                            ' The tree focus and GetSection_Batch both get the folder path before
                            ' the section id is assigned to lkpBatSection.
                            setTreeFocusNode(profpropbat.FolderPath)
                            GetSection_Batch(profpropbat.FolderPath)
                            lkpBatSection.EditValue = profpropbat.Sectionid
                        Else
                            ' Simple type scan
                            PropProfSim.getFileDetailsprofiledata(objDocDetails.DocId)
                            txtSimDesc.Text = PropProfSim.Desc
                            txtSimFlNm.Text = PropProfSim.FileName
                            lkpSimSection.EditValue = PropProfSim.Sectionid
                        End If
                        blnupdating = False
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Inverts the current image in place. On success it shows the image again, records the change
    ''' and refreshes the page in dvScan; a failed status is only logged, and no change row is
    ''' added.
    ''' </summary>
    Private Sub tbtnNegate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNegate.ItemClick
        Dim Arrpages As ArrayList
        Try
            If oGdPictureImaging.FxNegative(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim row1 As DataRow = dtChanges.NewRow
                ' The new PKID is one above pkChangeid, and the counter is then advanced to match.
                ' If pkChangeid is 4, this row gets 5, the counter becomes 5 and the next change
                ' gets 6.
                row1("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                row1("ACTIONID") = ActionId.Negate
                row1("VIEWMODE") = 1
                ' The dataset name comes from dscounter, so a dscounter of 2 gives
                ' "Scannerxml_2.xml".
                row1("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                row1("UNDOFLAG") = 0
                row1("CURRENT_PAGENAME") = strCurrentfilename
                row1("PAGEID") = iCurrtentPageID
                row1("ACTION NAME") = My.Resources.Scanner_dtChanges_act_negate
                dtChanges.Rows.Add(row1)
                ShowPageAfterChanges()
                SetBlns()
                ' UpdateImage is given a list with only the current page id, so just that page is
                ' refreshed.
                Arrpages = New ArrayList
                Arrpages.Add(iCurrtentPageID)
                dvScan.UpdateImage(Arrpages)

            Else
                WriteLog("Negate not done")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces any selection with a rectangle set inside the displayed area and turns on area
    ''' selection so the user can adjust it before applying the crop.
    ''' </summary>
    Private Sub tbtnResetCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnresetcrop.ItemClick
        Dim _x1, _y1 As Integer
        Dim _x2, _y2 As Integer
        Try
            GdViewer1.ClearRect()
            GdViewer1.GetDisplayedArea(_x1, _y1, _x2, _y2)
            ' The rectangle starts 15 in from the left and top, and the third and fourth values
            ' are each reduced by 30. A displayed area of 0, 0, 800, 600 becomes 15, 15, 770, 570.
            GdViewer1.SetRectCoordinatesOnDocument(_x1 + 15, _y1 + 15, _x2 - 30, _y2 - 30)
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnApplyCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnapplycrop.ItemClick
        Dim Arrpages As ArrayList
        Try
            ' The rectangle is read into the form fields x1, y1, wd and ht1 rather than locals, so
            ' the last crop values remain on the form after this handler.
            GdViewer1.GetRectCoordinatesOnDocument(x1, y1, wd, ht1)
            ' If the crop fails, the handler exits before Undo is enabled, the rectangle is
            ' cleared or a change row is added.
            If oGdPictureImaging.Crop(Main_image_id, x1, y1, wd, ht1) <> GdPictureStatus.OK Then
                WriteLog("Crop not done")
                Exit Sub
            End If
            tbtnUndo.Enabled = True
            GdViewer1.ClearRect()
            GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            Dim row1 As DataRow = dtChanges.NewRow
            row1("PKID") = pkChangeid + 1
            pkChangeid = pkChangeid + 1
            row1("ACTIONID") = ActionId.Crop
            row1("VIEWMODE") = 1
            row1("DSNAME") = "Scannerxml_" & dscounter & ".xml"
            row1("UNDOFLAG") = 0
            row1("CURRENT_PAGENAME") = strCurrentfilename
            row1("PAGEID") = iCurrtentPageID
            row1("ACTION NAME") = My.Resources.Scanner_dtChanges_act_crop
            dtChanges.Rows.Add(row1)
            ShowPageAfterChanges()
            Arrpages = New ArrayList
            Arrpages.Add(iCurrtentPageID)
            dvScan.UpdateImage(Arrpages)
            ' Like the close-crop handler, this hides the crop bar and returns the viewer to its
            ' default mouse mode.
            BarCrop.Visible = False
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeDefault
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The Height, Left, Top and Width spin handlers all read the current rectangle and write it
    ''' back with one value replaced by the spin value. Without a rectangle they do nothing. For
    ''' example, a height spin of 300 on rectangle 10, 20, 400, 250 gives 10, 20, 400, 300.
    ''' </summary>
    Private Sub RepositoryItemSpinEditHeight_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditHeight.EditValueChanged
        Dim newHeight, x, y As Integer
        Dim w, h As Integer
        Try
            If GdViewer1.IsRect Then
                newHeight = CInt(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue)
                GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
                GdViewer1.SetRectCoordinatesOnDocument(x, y, w, newHeight)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub RepositoryItemSpinEditLeft_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditLeft.EditValueChanged
        Dim newX, x, y As Integer
        Dim w, h As Integer
        Try
            If GdViewer1.IsRect Then
                newX = CInt(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue)
                GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
                GdViewer1.SetRectCoordinatesOnDocument(newX, y, w, h)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub RepositoryItemSpinEditTop_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditTop.EditValueChanged
        Dim newY, x, y As Integer
        Dim w, h As Integer
        Try
            If GdViewer1.IsRect Then
                newY = CInt(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue)
                GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
                GdViewer1.SetRectCoordinatesOnDocument(x, newY, w, h)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub RepositoryItemSpinEditWidth_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditWidth.EditValueChanged
        Dim newWidth, x, y As Integer
        Dim w, h As Integer
        Try
            If GdViewer1.IsRect Then
                newWidth = CInt(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue)
                GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
                GdViewer1.SetRectCoordinatesOnDocument(x, y, newWidth, h)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' After the user drags the rectangle, only its width and height are copied back to the spin
    ''' editors; the left and top positions are not copied.
    ''' </summary>
    Private Sub GdViewer1_RectEditedByUser() Handles GdViewer1.RectEditedByUser
        Dim w, h As Integer
        Dim cropx, cropy As Integer
        Try
            If GdViewer1.IsRect Then
                GdViewer1.GetRectCoordinatesOnDocument(cropx, cropy, w, h)
                tbspnHeight.EditValue = h
                tbspnWidth.EditValue = w
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Drops the selection rectangle and leaves crop mode without touching the image.
    ''' </summary>
    Private Sub tbtnCloseCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnclosecrop.ItemClick
        Try
            GdViewer1.ClearRect()
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeDefault
            BarCrop.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub frmgdpict_scanner_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim zmmd As Integer
        Try
            If GdViewer1.Visible = True Then
                ' The current zoom mode is assigned back to itself so the viewer applies it again
                ' to the new form size before refreshing.
                zmmd = GdViewer1.ZoomMode
                GdViewer1.ZoomMode = zmmd
                GdViewer1.Refresh()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lkpBatSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkpBatSection.EditValueChanged
    End Sub

    ''' <summary>
    ''' Only turns on freehand erase mode. The painting happens in GdViewer1_MouseMove while
    ''' blnmousedown is also set.
    ''' </summary>
    Private Sub tbtnErase_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnErase.ItemClick
        Try
            SetBlns()
            blnerase = True
            ' The default cursor and mouse mode are used so that dragging erases instead of
            ' drawing a selection rectangle.
            GdViewer1.Cursor = Me.DefaultCursor
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeDefault

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub GdViewer1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GdViewer1.MouseMove
        Try
            ' Erasing needs the left button held, blnmousedown set and erase mode on, all at the
            ' same time.
            If e.Button = MouseButtons.Left And blnmousedown = True And blnerase = True Then
                Dim pointX As Integer = GdViewer1.GetMouseLeftInDocument
                Dim pointY As Integer = GdViewer1.GetMouseTopInDocument
                Dim zm As Double
                zm = GdViewer1.Zoom * erasersize
                ' Each mouse move paints a filled white ellipse erasersize wide and high at the
                ' mouse position in document coordinates; an erasersize of 20 paints a 20 by 20
                ' ellipse. No dtChanges row is added for these strokes.
                oGdPictureImaging.DrawFilledEllipse(Main_image_id, pointX, pointY, CInt(erasersize), CInt(erasersize), Color.White, False)
                ' The image is shown again after every painted point, and OptimizeMemory runs each
                ' time as well.
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                OptimizeMemory()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Contrast, gamma and brightness share this handler, which only calls SetBlns.
    ''' </summary>
    Private Sub ttBarContrast_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ttBarContrast.ItemClick, ttbarGamma.ItemClick, ttbarbrightness.ItemClick
        Try
            SetBlns()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the selection-erase flag and switches the viewer to area selection; this handler
    ''' does not change the image.
    ''' </summary>
    Private Sub tbtnSelectionErase_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSelectionErase.ItemClick
        Try
            SetBlns()
            blnselectionerase = True
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the vault's new cabinet or folder notice on to NewCabinetFolder, with True as the
    ''' third argument.
    ''' </summary>
    Private Sub frmOpVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOpVault.NewCabinetFolder
        Try

            NewCabinetFolder(blnIsFolder, strpath, True)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles zone OCR. Turning it on ensures the OCR folder exists and checks the pressed
    ''' language, then records the focused input control, switches to area selection and sets an OCR
    ''' cursor. Turning it off undoes those steps and restores the saved cursor.
    ''' </summary>
    Private Sub tbtbZoneOCR_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtbZoneOCR.ItemClick
        Try
            If Not blnZoneOCR Then
                If Not Directory.Exists(Application.StartupPath & "\OCR") Then
                    Directory.CreateDirectory(Application.StartupPath & "\OCR")
                End If
                ' Only eleven language buttons are checked here. If a different language, or none
                ' of these, is pressed, the mode turns on without a language check. A failed check
                ' exits before any mode state changes.
                If popbtnOCRBasque.Down Then
                    If Not Check_OCR_langauage(popbtnOCRBasque.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRDutch.Down Then
                    If Not Check_OCR_langauage(popbtnOCRDutch.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCREnglish.Down Then
                    If Not Check_OCR_langauage(popbtnOCREnglish.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRFranktur.Down Then
                    If Not Check_OCR_langauage(popbtnOCRFranktur.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRFrench.Down Then
                    If Not Check_OCR_langauage(popbtnOCRFrench.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRGerman.Down Then
                    If Not Check_OCR_langauage(popbtnOCRGerman.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRItalian.Down Then
                    If Not Check_OCR_langauage(popbtnOCRItalian.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRPolish.Down Then
                    If Not Check_OCR_langauage(popbtnOCRPolish.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRPortuguese.Down Then
                    If Not Check_OCR_langauage(popbtnOCRPortuguese.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRSpanish.Down Then
                    If Not Check_OCR_langauage(popbtnOCRSpanish.Caption) Then
                        Exit Sub
                    End If
                ElseIf popbtnOCRVietnamese.Down Then
                    If Not Check_OCR_langauage(popbtnOCRVietnamese.Caption) Then
                        Exit Sub
                    End If
                End If
                ' Index 0 of rdgScanner takes the active control from DockPanel1, and any other
                ' index takes it from DockPanel2. The captured control is cleared when the mode is
                ' turned off.
                If rdgScanner.SelectedIndex = 0 Then
                    focusedcontrol = DockPanel1.ActiveControl
                Else
                    focusedcontrol = DockPanel2.ActiveControl
                End If

                SetBlns()
                blnZoneOCR = True
                GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection
                tbtbZoneOCR.Down = True
                ' The current cursor is saved so the Else branch can restore it when zone OCR is
                ' turned off.
                crntcursor = GdViewer1.Cursor
                Using bm As New System.Drawing.Bitmap(My.Resources.OCR_cursor2.ToBitmap, 34, 34)
                    Using bm_g As Graphics = Graphics.FromImage(bm)
                        ' The icon is drawn at 34 by 34 pixels. Width / 4 is 8.5, which is
                        ' converted to the Integer 8 by rounding to even, so the hotspot is at 8,
                        ' 8.
                        GdViewer1.Cursor = CreateCursorNoResize(bm, New Point(bm.Width / 4, bm.Height / 4))
                    End Using
                End Using
            Else
                blnZoneOCR = False
                GdViewer1.MouseMode = ViewerMouseMode.MouseModeDefault
                tbtbZoneOCR.Down = False
                focusedcontrol = Nothing
                GdViewer1.Cursor = crntcursor
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' While zone OCR is on, focusing the batch name or batch description box makes that box the
    ''' recorded control.
    ''' </summary>
    Private Sub txtSimFlNm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatName.GotFocus, txtBatDesc.GotFocus
        Try
            If blnZoneOCR Then focusedcontrol = sender
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Releases every item in popmnuOCRLang whose caption differs from the given one, so only
    ''' matching items can stay pressed. An item that is not a BarButtonItem yields Nothing from
    ''' TryCast, and setting Down then throws; that is logged and ends the loop.
    ''' </summary>
    Private Sub removeChk_otherbtns_ocr(ByVal caption As String)
        Try
            For Each barilink As DevExpress.XtraBars.BarItemLink In popmnuOCRLang.ItemLinks
                If barilink.Item.Caption <> caption Then
                    CType(TryCast(barilink.Item, DevExpress.XtraBars.BarButtonItem), DevExpress.XtraBars.BarBaseButtonItem).Down = False
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared by every OCR language button. It ensures the OCR folder under the startup path exists
    ''' and checks the clicked language, ignoring the result of the check.
    ''' </summary>
    Private Sub popbtnOCRBasque_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles _
        popbtnOCRFranktur.ItemClick, popbtnOCREnglish.ItemClick, _
        popbtnOCRArabic.ItemClick, popbtnOCRBulgarian.ItemClick, popbtnOCRCatalan.ItemClick, popbtnOCRChinese_Sim.ItemClick, _
        popbtnOCRChinese_Tra.ItemClick, popbtnOCRCroatian.ItemClick, popbtnOCRCzech.ItemClick, popbtnOCRDanish_Frak.ItemClick, _
        popbtnOCRDanish_Stan.ItemClick, popbtnOCRFinnish.ItemClick, popbtnOCRGreek.ItemClick, popbtnOCRHebrew.ItemClick, _
        popbtnOCRHindi.ItemClick, popbtnOCRHungarian.ItemClick, popbtnOCRIndonesian.ItemClick, popbtnOCRJapanese.ItemClick, _
        popbtnOCRKorean.ItemClick, popbtnOCRLatvian.ItemClick, popbtnOCRLithuanian.ItemClick, popbtnOCRNorwegian.ItemClick, _
        popbtnOCRRomaian.ItemClick, popbtnOCRRussian.ItemClick, popbtnOCRSerbian.ItemClick, popbtnOCRSlovak_Frak.ItemClick, _
        popbtnOCRSlovak_Stan.ItemClick, popbtnOCRSlovenian.ItemClick, popbtnOCRSwedish.ItemClick, popbtnOCRTagalog.ItemClick, _
        popbtnOCRThai.ItemClick, popbtnOCRUkrainian.ItemClick, popbtnOCRVietnamese.ItemClick, _
        tbtnTurkish.ItemClick, popbtnOCRFrench.ItemClick, popbtnOCRItalian.ItemClick, popbtnOCRDutch.ItemClick, popbtnOCRPortuguese.ItemClick, popbtnOCRSpanish.ItemClick, popbtnOCRPolish.ItemClick, _
        popbtnOCRGerman.ItemClick
        Try
            If Not Directory.Exists(Application.StartupPath & "\OCR") Then
                Directory.CreateDirectory(Application.StartupPath & "\OCR")
            End If
            Check_OCR_langauage(e.Item.Caption)

        Catch ex As UnauthorizedAccessException
            ' If access is denied, the clicked button is released and message A359 is shown, with
            ' a line break passed as its format argument.
            CType(TryCast(e.Item, DevExpress.XtraBars.BarButtonItem), DevExpress.XtraBars.BarBaseButtonItem).Down = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(Message("A359"), vbNewLine), DVCommon.ModMain.strDVTitleClient, _
                 MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
