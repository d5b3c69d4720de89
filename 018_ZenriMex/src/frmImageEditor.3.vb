' Crop, view, zoom, mouse-wheel, erase and page-navigation toolbar handlers for the image editor
' form, all working through the GdViewer1 control and shared form state such as m_img,
' iCurrentPageID, strCurrentfilename and the dsImageEditor CHILD table of pages. Crop is two
' steps: tbtnCrop places an editable rectangle, and tbtnapplytoallcrop applies that same rectangle
' to every page and records the action in dtChanges. bstpage_caption derives the enabled state of
' the navigation and delete buttons from PAGECOUNTER and ipgcnt. Every handler logs exceptions and
' shows them only when show_error is set.
Imports MelranexBL.MelranexUserSettings
Imports DevExpress.XtraEditors
Imports GdPicture10
Imports DVCommon

Partial Public Class frmImageEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "PDF and Image Editor code"

#End Region

    ''' <summary>
    ''' Crops every page listed in the CHILD table to the rectangle currently drawn in the viewer,
    ''' then shows the page that was open before the crop again.
    ''' </summary>
    Private Sub tbtnapplytoallcrop_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnapplytoallcrop.ItemClick
        ' Holds the page being viewed, because the loop below overwrites iCurrentPageID; the saved
        ' value is restored at the end.
        Dim CurrentpageId As Integer = 0
        Try
            WaitDialogFrm("", Me)
            WaitCursor()
            ' Adds an undo-history row for the action, and SerialiseDataset runs before any page
            ' is cropped. PKID comes from incrementing pkChangeid, so rows get increasing ids.
            Dim newrow1 As DataRow = dtChanges.NewRow()
            newrow1("PKID") = pkChangeid + 1
            pkChangeid = pkChangeid + 1
            newrow1("ACTIONID") = ActionId.CropAllPages
            newrow1("DSNAME") = "ImageEditorxml_" & dscounter & ".xml"
            newrow1("UNDOFLAG") = 0
            newrow1("CURRENT_PAGENAME") = strCurrentfilename
            newrow1("PAGEID") = iCurrentPageID
            newrow1("ACTION NAME") = My.Resources.Scanner_dtChanges_act_crop_all
            dtChanges.Rows.Add(newrow1)
            SerialiseDataset()
            CurrentpageId = iCurrentPageID
            ' The rectangle is read once in document coordinates, so every page gets the same x1,
            ' y1, wd, ht1 whatever its size.
            GdViewer1.GetRectCoordinatesOnDocument(x1, y1, wd, ht1)
            For Each rwmain As DataRow In dsImageEditor.Tables("CHILD").Rows
                ' Frees the previous page's image before m_img is reused for the next row.
                oGdPictureImaging.ReleaseGdPictureImage(m_img)
                iCurrentPageID = CInt(rwmain("PAGEID"))
                strCurrentfilename = CStr(rwmain("FILENAME"))
                ' Pages of the main document, strfilename, are loaded by page number: PDFs are
                ' rendered at DPI, and multi-page image files have the page selected by
                ' iCurrentPageID. A row naming any other file loads that file whole, with no page
                ' selection.
                If strCurrentfilename.ToUpper(Cl_En) = strfilename.ToUpper(Cl_En) Then
                    If strfilename.ToUpper.EndsWith(".PDF") Then
                        InputPDF.SelectPage(iCurrentPageID)
                        m_img = InputPDF.RenderPageToGdPictureImageEx(DPI, True)
                    Else
                        m_img = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                        If oGdPictureImaging.GetImageFormat(m_img) = DocumentFormat.DocumentFormatTIFF Then
                            oGdPictureImaging.TiffSelectPage(m_img, iCurrentPageID)
                        ElseIf oGdPictureImaging.GetImageFormat(m_img) = 100 Then
                            oGdPictureImaging.JBIG2SelectPage(m_img, iCurrentPageID)
                        End If
                    End If
                Else
                    m_img = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                End If

                ' A zero handle means the page failed to load, so it is skipped rather than
                ' cropped.
                If m_img <> 0 Then
                    oGdPictureImaging.Crop(m_img, x1, y1, wd, ht1)
                    ShowPageAfterChanges()
                End If
            Next

            ' Closes the crop bar and returns the viewer to free mode with no rectangle, so a
            ' later drag does not reuse the old crop area.
            BarCrop.Visible = False
            tbtnCrop.Down = False
            GdViewer1.MouseMode = ViewerMouseMode.mouseModeFreeMode
            GdViewer1.ClearRect()

            Dim v = From r In dsImageEditor.Tables("CHILD")

            ' Finds the row of the page that was open before cropping so it can be shown again.
            Dim res = v.Where(Function(r) CInt(r("PAGEID")) = CurrentpageId)
            If res.Count > 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(m_img)
                ' Only the first matching row is displayed, because the loop exits after it
                ' whether or not the image loaded.
                For Each rwmain2 As DataRow In res
                    strCurrentfilename = CStr(rwmain2("FILENAME"))
                    If strCurrentfilename.ToUpper(Cl_En) = strfilename.ToUpper(Cl_En) AndAlso strfilename.ToUpper.EndsWith(".PDF") Then
                        InputPDF.SelectPage(CurrentpageId)
                        m_img = InputPDF.RenderPageToGdPictureImageEx(DPI, True)
                    Else
                        m_img = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                        ' The page is selected only when the row belongs to the main document, the
                        ' same rule as in the crop loop.
                        If m_img <> 0 AndAlso strCurrentfilename.ToUpper(Cl_En) = strfilename.ToUpper(Cl_En) Then
                            If oGdPictureImaging.GetImageFormat(m_img) = DocumentFormat.DocumentFormatTIFF Then
                                oGdPictureImaging.TiffSelectPage(m_img, CurrentpageId)
                            ElseIf oGdPictureImaging.GetImageFormat(m_img) = 100 Then
                                oGdPictureImaging.JBIG2SelectPage(m_img, CurrentpageId)
                            End If
                        End If
                    End If
                    If m_img <> 0 Then
                        GdViewer1.CloseDocument()
                        GdViewer1.DisplayFromGdPictureImage(m_img)
                    Else
                        Exit For
                    End If
                    Exit For
                Next
            End If
            iCurrentPageID = CurrentpageId
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
            WaitDialogFormClose(False)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a crop by placing a rectangle inset from the visible area and showing the crop bar
    ''' with its size.
    ''' </summary>
    Private Sub tbtnCrop_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCrop.ItemClick
        Try
            GdViewer1.ClearRect()
            Dim X As Integer, Y As Integer, W As Integer, H As Integer

            GdViewer1.GetDisplayedArea(X, Y, W, H)
            ' Insets the rectangle by 15 on each side. For example, a displayed area of 0, 0, 800,
            ' 600 gives a rectangle at 15, 15 sized 770 by 570.
            GdViewer1.SetRectCoordinatesOnDocument(X + 15, Y + 15, W - 30, H - 30)
            GdViewer1.MouseMode = ViewerMouseMode.mouseModeRect
            BarCrop.Visible = False
            ' Clearing the highlight and erase flags stops a rectangle drawn for cropping from
            ' also being taken as a highlight or erase selection.
            blnhighlight = False
            blnselectionerase = False
            ' Fills the width and height fields only when the viewer confirms a rectangle exists.
            If GdViewer1.IsRect Then
                Dim HT As Integer, rectWd As Integer, rectX As Integer, rectY As Integer
                GdViewer1.GetRectCoordinatesOnDocument(rectX, rectY, rectWd, HT)
                tbtnCropHt.EditValue = HT
                tbtnCropWd.EditValue = rectWd
            End If

            BarCrop.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnpan_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnpan.ItemClick
        Try
            GdViewer1.MouseMode = ViewerMouseMode.mouseModePan
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub tbtnZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoom.ItemClick
        Try
            GdViewer1.MouseMode = ViewerMouseMode.mouseModeZoom
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnMouseWheelPageChanging_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMouseWheelPageChanging.ItemClick
        Try
            GdViewer1.MouseWheelMode = ViewerMouseWheelMode.mouseWheelPageChanging
            ' The three wheel-mode buttons act as a group: choosing one releases the other two.
            tbtnMouseWheelZoomChanging.Down = False
            tbtnMouseWheelPageScrolling.Down = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the page-changing handler, this handler and the zoom one also store the chosen wheel
    ''' mode in the user defaults under ImagingMode.
    ''' </summary>
    Private Sub tbtnMouseWheelPageScrolling_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMouseWheelPageScrolling.ItemClick
        Try
            GdViewer1.MouseWheelMode = ViewerMouseWheelMode.mouseWheelPageScrolling
            tbtnMouseWheelPageChanging.Down = False
            tbtnMouseWheelZoomChanging.Down = False
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.ImagingMode, ViewerMouseWheelMode.mouseWheelPageScrolling)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnMouseWheelZoomChanging_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMouseWheelZoomChanging.ItemClick
        Try
            GdViewer1.MouseWheelMode = ViewerMouseWheelMode.mouseWheelZooming
            tbtnMouseWheelPageChanging.Down = False
            tbtnMouseWheelPageScrolling.Down = False
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.ImagingMode, ViewerMouseWheelMode.mouseWheelZooming)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnAreaSelection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnAreaSelection.ItemClick
        Try
            GdViewer1.MouseMode = ViewerMouseMode.mouseModeRect
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnActualSize_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnActualSize.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.zoomModeStandard
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnfitpage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnfitpage.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.zoomModeFitPage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnfitwidth_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnfitwidth.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.zoomModeFitWidth
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnfitheight_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnfitheight.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.zoomModeFitHeight
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the page counter caption, the go-to spin limit and the enabled state of the
    ''' navigation and delete buttons.
    ''' </summary>
    Private Sub bstpage_caption()
        Try
            bstpage.Caption = "Page:"
            bstGoTo.Caption = "/" & CStr(ipgcnt)
            tspngoto.EditValue = PAGECOUNTER
            ' Caps the go-to spinner at the page count so it cannot point past the last page.
            RepositoryItemSpinEditGoTo.MaxValue = ipgcnt
            ' Deleting is disabled for a single-page document so the last page cannot be removed.
            If ipgcnt = 1 Then
                tbtnDelBlnPg.Enabled = False
                tbtnDelete.Enabled = False
                tbtnDeletetillend.Enabled = False
            ElseIf ipgcnt > 1 Then
                tbtnDelBlnPg.Enabled = True
                tbtnDelete.Enabled = True
                tbtnDeletetillend.Enabled = True
            End If
            ' This overrides the delete-till-end setting above on every call, so that button
            ' depends only on whether the current page is the first.
            If PAGECOUNTER = 1 Then
                tbtnDeletetillend.Enabled = False
            Else
                tbtnDeletetillend.Enabled = True
            End If
            ' For example, with ipgcnt = 5 and PAGECOUNTER = 5, previous and first are enabled and
            ' next and last are disabled; with ipgcnt = 1, all four are disabled.
            If PAGECOUNTER = ipgcnt Then
                If ipgcnt = 1 Then
                    btnPrevPg.Enabled = False
                    tbtnfirstpage.Enabled = False
                Else
                    btnPrevPg.Enabled = True
                    tbtnfirstpage.Enabled = True
                End If
                btnNextPg.Enabled = False
                tbtnLastPage.Enabled = False
            ElseIf PAGECOUNTER = 1 Then
                btnPrevPg.Enabled = False
                btnNextPg.Enabled = True
                tbtnLastPage.Enabled = True
                tbtnfirstpage.Enabled = False
            Else
                btnPrevPg.Enabled = True
                btnNextPg.Enabled = True
                tbtnLastPage.Enabled = True
                tbtnfirstpage.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Maps the track bar percentage to the viewer's zoom factor; for example, 150 becomes 1.5.
    ''' </summary>
    Private Sub RepositoryItemZoomTrackBarViewer_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemZoomTrackBarViewer.EditValueChanged
        Try
            Dim editor As DevExpress.XtraEditors.ZoomTrackBarControl = DirectCast(sender, DevExpress.XtraEditors.ZoomTrackBarControl)
            GdViewer1.Zoom = CDbl(editor.EditValue * 0.01)
            ' Switches to custom zoom mode after setting Zoom so the new factor is not replaced by
            ' a fit mode.
            GdViewer1.ZoomMode = ViewerZoomMode.zoomModeCustom
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles selection-erase mode, in which rectangles drawn in the viewer mark areas to erase.
    ''' </summary>
    Private Sub tbtnErase_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnErase.ItemClick
        Try
            If blnselectionerase = False Then
                ' SetBlns runs before the flag is set when turning on and after it is cleared when
                ' turning off, so it always sees blnselectionerase as False.
                SetBlns()
                blnselectionerase = True
                GdViewer1.Cursor = DefaultCursor
                GdViewer1.MouseMode = ViewerMouseMode.mouseModeRect
                tbtnErase.Down = True
            Else
                blnselectionerase = False
                GdViewer1.Cursor = DefaultCursor
                tbtnErase.Down = False
                GdViewer1.MouseMode = ViewerMouseMode.mouseModeFreeMode
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
