' Drives the scanner form's page view: single-page navigation, zoom, and live contrast, brightness
' and gamma previews, plus saving and loading per-document profile fields when the focused
' document changes. Each navigation handler moves the dvScan thumbnail viewer, releases the
' GdPicture image held in Main_image_id, loads the newly focused page's file into a fresh image
' and shows it in GdViewer1, then updates iDoc_CrntPg and the page caption. The adjustment
' handlers never touch Main_image_id while previewing; they work on a clone in tmp_main_image_id.
' Gamma validation copies that clone back into Main_image_id, adds a row to dtChanges and
' refreshes the page in dvScan. Every handler logs any exception through WriteLog and shows it
' only when show_error is True.
Imports ProfileProperty
Imports DVImageViewer
Imports DVCommon
Imports System.Drawing.Drawing2D
Imports System.io

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Page Navigation"
    ''' <summary>
    ''' Does nothing unless blnscanProf is True. It first writes the editor contents back to the
    ''' profile of the document losing focus, then fills the editors from the profile of the
    ''' document gaining focus. The save must come first, while the editors still hold the previous
    ''' document's values. Either argument may be Nothing, and then its half is skipped.
    ''' </summary>
    Private Sub dvScan_DocumentFocusChanged(ByVal prevdoc As DVViewer.DocDetails, ByVal curdoc As DVViewer.DocDetails) Handles dvScan.DocumentFocusChanged
        Try
            If blnscanProf = True Then
                If prevdoc Is Nothing = False Then
                    If blnscanProf = True Then
                        ' Index 0 of rdgScanner means the simple-scan editors and PropProfSim. Any
                        ' other index uses the batch editors and profpropbat. File name and
                        ' description pass through RemoveUnreadablechrs before they are stored.
                        If Me.rdgScanner.SelectedIndex = 0 Then
                            PropProfSim.setFiledetailsprofiledata(prevdoc.DocId, RemoveUnreadablechrs(Me.txtSimFlNm.Text), strfolderid, Me.lkpSimSection.EditValue, RemoveUnreadablechrs(Me.txtSimDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.No, "")

                        Else
                            ' For a batch document the folder id is the focused tree node's PATH
                            ' value. When PATH is "DV", the form-level strfolderid is used
                            ' instead. Example: PATH "DV" gives strfolderid, and PATH "F7" gives
                            ' "F7".
                            Dim tmpfolid As String = strfolderid
                            If trvBatLocation.FocusedNode("PATH") = "DV" Then
                                tmpfolid = strfolderid
                            Else
                                tmpfolid = trvBatLocation.FocusedNode("PATH")
                            End If
                            profpropbat.setFiledetailsprofiledata(prevdoc.DocId, RemoveUnreadablechrs(Me.txtBatName.Text), tmpfolid, Me.lkpBatSection.EditValue, RemoveUnreadablechrs(Me.txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.No, "")

                        End If

                    End If
                End If


                If curdoc Is Nothing = False Then
                    ' blnupdating is True while the editors are filled from code rather than by
                    ' the user, and it is set back to False once they are filled.
                    Me.blnupdating = True
                    If Me.rdgScanner.SelectedIndex = 1 Then
                        Me.profpropbat.getFileDetailsprofiledata(curdoc.DocId)
                        Me.txtBatDesc.Text = Me.profpropbat.Desc
                        Me.txtBatName.Text = profpropbat.FileName
                        ' The batch section id is assigned last, after the tree focus and the
                        ' section list have been set for the stored folder path.
                        setTreeFocusNode(profpropbat.FolderPath)
                        GetSection_Batch(profpropbat.FolderPath)
                        Me.lkpBatSection.EditValue = profpropbat.Sectionid

                    Else
                        Me.PropProfSim.getFileDetailsprofiledata(curdoc.DocId)
                        Me.txtSimDesc.Text = Me.PropProfSim.Desc
                        Me.txtSimFlNm.Text = PropProfSim.FileName
                        Me.lkpSimSection.EditValue = PropProfSim.Sectionid

                    End If
                    Me.blnupdating = False
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the double-clicked page in the single-page viewer and marks the page-view toggle as
    ''' checked. A Nothing argument returns at once.
    ''' </summary>
    Private Sub dvScan_PerformDoubleClick(ByVal e As DVViewer.PageDetails) Handles dvScan.PerformDoubleClick
        Try
            If e Is Nothing Then
                Exit Sub
            End If
            tbtnPageView.Checked = True
            tbtnThumbnail.Checked = False
            ' A value of 0 means no image is held. The old image is released before a new one is
            ' created, so image handles do not pile up. If CreateGdPictureImageFromFile returns 0,
            ' nothing is displayed, but the page id and file name are still updated.
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(e.FileName)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            iCurrtentPageID = e.PageId
            strCurrentfilename = e.FileName
            ' The editing menus and the two view toggles are changed only while DockPanel1 is
            ' hidden. The argument 1 disables the editing tools.
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                Enable_Disable_Menus_Pageview(1)

                tbtnThumbnail.Enabled = True
                tbtnPageView.Enabled = True

            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' i = 0 enables the page-editing buttons and the contrast, brightness and gamma trackbars, and
    ''' any other value disables them. The split button is handled only in part: it is enabled with
    ''' 0 in batch mode (index 1) and disabled with a nonzero value in simple mode (index 0).
    ''' Example: i = 1 with batch selected leaves tbtnSplitPgView unchanged.
    ''' </summary>
    Private Sub Enable_Disable_Menus_Pageview(ByVal i As Integer)
        If i = 0 Then
            'rotate left,rotate right,deskew,dilate,erode,crop,erase,border removal,negate,rgb,bnw,grayscale,highlight,delete zoom
            tbtnRotateleft.Enabled = True
            tbtnRotateright.Enabled = True
            tbtnDeskewPg.Enabled = True
            tbtnDespek.Enabled = True
            tbtnDilate.Enabled = True
            tbtnErode.Enabled = True
            tbtnCrop.Enabled = True
            tbtnErase.Enabled = True
            tbtnBorderRemoval.Enabled = True
            tbtnNegate.Enabled = True
            tbtnRGB.Enabled = True
            tbtnBnW.Enabled = True
            tbtnGrayS.Enabled = True
            tbtnHighlight.Enabled = True
            tbtnPgViewDelPg.Enabled = True
            ttBarContrast.Enabled = True
            ttbarbrightness.Enabled = True
            ttbarGamma.Enabled = True
            If rdgScanner.SelectedIndex = 1 Then
                tbtnSplitPgView.Enabled = True
            End If
        Else
            tbtnRotateleft.Enabled = False
            tbtnRotateright.Enabled = False
            tbtnDeskewPg.Enabled = False
            tbtnDespek.Enabled = False
            tbtnDilate.Enabled = False
            tbtnErode.Enabled = False
            tbtnCrop.Enabled = False
            tbtnErase.Enabled = False
            tbtnBorderRemoval.Enabled = False
            tbtnNegate.Enabled = False
            tbtnRGB.Enabled = False
            tbtnBnW.Enabled = False
            tbtnGrayS.Enabled = False
            tbtnHighlight.Enabled = False
            tbtnPgViewDelPg.Enabled = False
            ttBarContrast.Enabled = False
            ttbarbrightness.Enabled = False
            ttbarGamma.Enabled = False
            If rdgScanner.SelectedIndex = 0 Then
                tbtnSplitPgView.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' SetBlns is called before the mouse mode changes, as in area selection and the navigation
    ''' handlers.
    ''' </summary>
    Private Sub tbtnpan_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnpan.ItemClick
        Try
            SetBlns()
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.vmmPan
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The four navigation handlers share one order: SetBlns, ResetTrackers, move dvScan, release
    ''' the old image, read the focused page's file and id, then load and display it. The page info
    ''' must be read after MovePosition, or it would describe the page just left.
    ''' </summary>
    Private Sub tbtnFirstPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFirstPg.ItemClick
        Try
            SetBlns()
            ResetTrackers()
            dvScan.MovePosition(DVViewer.MoveTo.First)

            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If

            ' iDoc_CrntPg counts from 1. With 12 pages the caption becomes the page resource text
            ' followed by ": 1/12".
            iDoc_CrntPg = 1
            tbstPageno.Caption = My.Resources.App_Page & ": 1/" & iDocPageCount
            enable_Disable_prevNext()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves back one page. iDoc_CrntPg is decremented without a bounds check here.
    ''' enable_Disable_prevNext runs last, so the Prev/Next buttons reflect the new position.
    ''' </summary>
    Private Sub tbtnPrevPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPg.ItemClick
        Try
            SetBlns()
            ResetTrackers()
            dvScan.MovePosition(DVViewer.MoveTo.Previous)


            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If

            ' Example: on page 3 of 10, iDoc_CrntPg becomes 2. The caption takes its number from
            ' dvScan.CurrentPagePosition rather than from iDoc_CrntPg, followed by "/10".
            iDoc_CrntPg = iDoc_CrntPg - 1
            tbstPageno.Caption = My.Resources.App_Page & ": " & dvScan.CurrentPagePosition & "/" & iDocPageCount

            enable_Disable_prevNext()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the previous-page handler: it moves forward and increments iDoc_CrntPg by one.
    ''' </summary>
    Private Sub tbtnNextPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPg.ItemClick
        Try
            SetBlns()
            ResetTrackers()
            dvScan.MovePosition(DVViewer.MoveTo.Nextval)


            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If

            iDoc_CrntPg = iDoc_CrntPg + 1
            tbstPageno.Caption = My.Resources.App_Page & ": " & dvScan.CurrentPagePosition & "/" & iDocPageCount

            enable_Disable_prevNext()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the end and sets both the counter and the caption numerator to iDocPageCount. For
    ''' example, with 8 pages the caption ends in ": 8/8".
    ''' </summary>
    Private Sub tbtnLastPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnLastPg.ItemClick
        Try
            SetBlns()
            ResetTrackers()
            dvScan.MovePosition(DVViewer.MoveTo.Last)

            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If

            iDoc_CrntPg = iDocPageCount
            tbstPageno.Caption = My.Resources.App_Page & ": " & iDocPageCount & "/" & iDocPageCount
            enable_Disable_prevNext()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens XtraForm3 as a modal dialog and waits until it closes.
    ''' </summary>
    Private Sub test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles test.Click
        Try

            Dim frmt As New XtraForm3
            frmt.ShowDialog()


        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#Region "ZOOM"
    ''' <summary>
    ''' The trackbar value is converted to Short and applied to the dvScan thumbnail zoom, not to
    ''' GdViewer1. A value outside the Short range makes CShort throw, and the catch block logs it.
    ''' </summary>
    Private Sub RepositoryItemZoomTrackBar7_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepositoryItemZoomTrackBar7.EditValueChanged
        Try
            Dim tmpzmTracker As DevExpress.XtraEditors.ZoomTrackBarControl = CType(sender, DevExpress.XtraEditors.ZoomTrackBarControl)
            dvScan.ZoomLevel = CShort(tmpzmTracker.EditValue)
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This handler and the next three only set GdViewer1's zoom mode. Unlike pan and area
    ''' selection, they do not call SetBlns.
    ''' </summary>
    Private Sub tbtnActualSize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnActualSize.ItemClick
        Try
            GdViewer1.ZoomMode = GdPicture.ViewerZoomMode.vzmActualSize
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnFitHeight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFitHeight.ItemClick
        Try
            GdViewer1.ZoomMode = GdPicture.ViewerZoomMode.vzmFitHeight
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnfitpage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnfitpage.ItemClick
        Try
            GdViewer1.ZoomMode = GdPicture.ViewerZoomMode.vzmFitPage
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnFitWidth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFitWidth.ItemClick
        Try
            GdViewer1.ZoomMode = GdPicture.ViewerZoomMode.vzmFitWidth
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Switches GdViewer1 to zoom-by-mouse mode without calling SetBlns.
    ''' </summary>
    Private Sub tbtnZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoom.ItemClick
        Try
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.vmmZoom
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Calls SetBlns before switching GdViewer1 to rectangle area selection.
    ''' </summary>
    Private Sub tbtnAreaSelection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnAreaSelection.ItemClick
        Try
            SetBlns()
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.vmmArea
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a round cursor whose diameter matches the eraser at the current zoom. The bitmap is 2
    ''' pixels larger than cursorSize so the outline fits. Example: erasersize 20 at zoom 1.5 gives
    ''' cursorSize 30, a 32x32 bitmap, a black ring 30 wide and a white fill 28 wide offset by 1.
    ''' </summary>
    Private Sub CreateGdViewerCursor()

        Try
            Dim g As Graphics
            Dim tmpImg As Image
            Dim cursorSize As Single = CSng(erasersize * Me.GdViewer1.Zoom)

            tmpImg = New System.Drawing.Bitmap(CInt(cursorSize) + 2, CInt(cursorSize) + 2)
            g = Graphics.FromImage(tmpImg)
            g.DrawEllipse(Pens.Black, 0F, 0F, cursorSize, cursorSize)
            ' Below 2 pixels the fill would have zero or negative size, so only the outline is
            ' drawn.
            If Not cursorSize < 2 Then
                g.FillEllipse(Brushes.White, 1F, 1F, cursorSize - 2, cursorSize - 2)
            End If
            ' The Graphics object is disposed before the bitmap is turned into a cursor. The
            ' bitmap is disposed only after CreateCursor returns.
            g.Dispose()
            Me.GdViewer1.Cursor = CreateCursor(tmpImg, False)
            tmpImg.Dispose()

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub GdViewer1_AfterZoomChange() Handles GdViewer1.AfterZoomChange

        Try
            ' Zoom is a factor, shown as a percentage. Example: Zoom 1.2345 gives EditValue 123.45
            ' and the caption "123.45%", rounded to 2 decimals.
            Me.ttbarzoompg.EditValue = (Me.GdViewer1.Zoom * 100)
            Me.ttbarzoompg.Caption = System.Math.Round(Me.GdViewer1.Zoom * 100, 2) & "%"
            ' The cursor is rebuilt only in erase mode, so the eraser outline keeps matching the
            ' scaled page.
            If blnerase = True Then
                CreateGdViewerCursor()
            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "CONTRAST/BRIGHTNESS/GAMMA"
    ''' <summary>
    ''' Preview only. It is skipped while blnupdatingTracker is True or no image is loaded. Each
    ''' change releases the previous clone and clones Main_image_id again, so the value is applied
    ''' to the unchanged original rather than stacked. Example: moving to 10 and then to 20 gives
    ''' contrast 20, not 30.
    ''' </summary>
    Private Sub rptbContrast_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rptbContrast.EditValueChanged
        Try
            If blnupdatingTracker = False Then
                If Main_image_id <> 0 Then
                    SetBlns()
                    OptimizeMemory()
                    If tmp_main_image_id <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    End If
                    tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                    Dim trackctrl As DevExpress.XtraEditors.TrackBarControl = CType(sender, DevExpress.XtraEditors.TrackBarControl)
                    Dim status As GdPicture.GdPictureStatus = oGdPictureImaging.SetContrast(tmp_main_image_id, CInt(trackctrl.EditValue))
                    ' A status of 0 means success. Only then is the adjusted clone displayed, and
                    ' Main_image_id stays as it was.
                    If status = 0 Then
                        GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                    End If
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same clone-and-preview pattern as contrast, using SetBrightness with the trackbar's current
    ''' value.
    ''' </summary>
    Private Sub rptbBrightness_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rptbBrightness.EditValueChanged
        Try
            If blnupdatingTracker = False Then
                If Main_image_id <> 0 Then
                    SetBlns()
                    OptimizeMemory()
                    If tmp_main_image_id <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    End If
                    tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                    Dim trackctrl As DevExpress.XtraEditors.TrackBarControl = CType(sender, DevExpress.XtraEditors.TrackBarControl)
                    Dim status As GdPicture.GdPictureStatus = oGdPictureImaging.SetBrightness(tmp_main_image_id, CInt(trackctrl.EditValue))
                    If status = 0 Then
                        GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)

                    End If
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This handler is wired to EditValueChanging, so the trackbar's EditValue still holds the old
    ''' value. The new value is read from ChangingEventArgs.NewValue instead.
    ''' </summary>
    Private Sub rptbGamma_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rptbGamma.EditValueChanging
        Try
            If blnupdatingTracker = False Then
                If Main_image_id <> 0 Then
                    SetBlns()
                    OptimizeMemory()
                    If tmp_main_image_id <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    End If
                    tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                    Dim trackctrl As DevExpress.XtraEditors.TrackBarControl = CType(sender, DevExpress.XtraEditors.TrackBarControl)
                    Dim status As GdPicture.GdPictureStatus = oGdPictureImaging.SetGammaCorrection(tmp_main_image_id, CInt(CType(e, DevExpress.XtraEditors.Controls.ChangingEventArgs).NewValue))
                    If status = 0 Then
                        GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                    End If

                End If
            End If
        Catch ex As Exception

            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Commits the gamma preview. Main_image_id is replaced by a clone of tmp_main_image_id, and
    ''' the preview is then released. tmp_main_image_id is set back to 0 so that later preview
    ''' handlers do not release it a second time.
    ''' </summary>
    Private Sub rptbGamma_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbGamma.Validating
        Try
            If blnupdatingTracker = False Then
                If Main_image_id <> 0 Then


                    tbtnUndo.Enabled = True
                    If tmp_main_image_id <> 0 Then
                        If Main_image_id <> 0 Then
                            oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                        End If
                        Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                        oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                        tmp_main_image_id = 0
                    End If
                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                    'update dtChanges
                    Dim drChanges As DataRow = dtChanges.NewRow
                    drChanges("PKID") = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    drChanges("ACTIONID") = ActionId.Gamma
                    drChanges("VIEWMODE") = 1
                    drChanges("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                    drChanges("UNDOFLAG") = 0
                    drChanges("CURRENT_PAGENAME") = strCurrentfilename
                    drChanges("PAGEID") = iCurrtentPageID
                    drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_Gamma
                    dtChanges.Rows.Add(drChanges)


                    ' After the row is added, ShowPageAfterChanges runs, and dvScan.UpdateImage
                    ' receives a list holding just the current page id.
                    ShowPageAfterChanges()
                    Dim tmpArray As New ArrayList
                    tmpArray.Add(iCurrtentPageID)
                    dvScan.UpdateImage(tmpArray)

                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
