' Toolbar handlers for a scanner form that edit scanned page images with GdPicture. The edits are
' rotate, deskew, despeckle, border removal, crop setup and page deletion. They work on either the
' single page shown in GdViewer1 (page view) or the pages and documents selected in the dvScan
' thumbnail viewer. Each successful edit appends a row to dtChanges carrying a PKID from
' pkChangeid, the action, a VIEWMODE (1 for page view, 0 for thumbnails), the page and the current
' Scannerxml file name. It then refreshes the affected thumbnails through dvScan.UpdateImage. The
' handlers share the current-page state Main_image_id, iCurrtentPageID and strCurrentfilename, so
' the image handle must be loaded before an edit and released before it is replaced. SetBlns is
' called after edits to cancel any interactive tool mode.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports GdPicture
Imports System.Windows.Automation
Imports scr
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DVCommon


Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Sub Routines "


    ''' <summary>
    ''' Rotates 90 degrees clockwise. In page view it rotates the in-memory current image. Otherwise
    ''' it rotates each selected page from its file, writes the result under a new file name and
    ''' repoints the page's CHILD row to that file.
    ''' </summary>
    Private Sub tbtnRotateright_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotateright.ItemClick
        Dim dr As DataRow
        Try

            If Me.tbtnPageView.Checked = True Then
                Dim arrCurrentDocid As New ArrayList
                ' The rotation is applied to the image already held in Main_image_id, so nothing
                ' is reloaded from disk in this branch.
                oGdPictureImaging.Rotate(Main_image_id, System.Drawing.RotateFlipType.Rotate90FlipNone)

                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                dr = dtChanges.NewRow
                ' PKID is pkChangeid + 1 and the counter is then bumped, so the counter always
                ' holds the last id handed out.
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ACTIONID") = ActionId.RotateRight
                dr("VIEWMODE") = 1
                dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                dr("UNDOFLAG") = 0
                dr("CURRENT_PAGENAME") = strCurrentfilename
                dr("PAGEID") = iCurrtentPageID
                dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rotateright
                dtChanges.Rows.Add(dr)
                ShowPageAfterChanges()
                arrCurrentDocid.Add(iCurrtentPageID)
                ' Only the current page's id is passed, so the viewer is asked to update just that
                ' one page.
                dvScan.UpdateImage(arrCurrentDocid)
                ' Rotating ends any pending erase, highlight, stamp, selection-erase or zone-OCR
                ' mode and hides the crop bar.
                SetBlns()
                tbtnUndo.Enabled = True
            Else
                Dim arrCurrentDocid As New ArrayList
                Dim arcurpageinfo As New ArrayList
                Dim c As Integer = 0
                arcurpageinfo = dvScan.GetSelectedPageInfo                  'get all selected page info
                If arcurpageinfo.Count > 0 Then
                    ' The id is bumped once before the loop, so every page of one click shares a
                    ' PKID. For example, with pkChangeid at 4 and three pages selected, three rows
                    ' are added, all with PKID 5.
                    pkChangeid = pkChangeid + 1

                    While c < arcurpageinfo.Count
                        Dim currdocpageinfo As DVImageViewer.DVViewer.PageDetails = arcurpageinfo.Item(c)
                        Dim FileName As String = currdocpageinfo.FileName
                        Dim PageId As Integer = currdocpageinfo.PageId

                        ' The change row is added before the file is loaded so that it can be
                        ' taken out again if the load fails.
                        dr = dtChanges.NewRow
                        dr("PKID") = pkChangeid
                        dr("ACTIONID") = ActionId.RotateRight
                        dr("VIEWMODE") = 0
                        dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                        dr("UNDOFLAG") = 0
                        dr("CURRENT_PAGENAME") = FileName
                        dr("PAGEID") = PageId
                        dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rotateright
                        dtChanges.Rows.Add(dr)

                        ' A returned image id of 0 means the file could not be loaded.
                        Dim i As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(FileName)
                        ' On a load failure this page's change row is removed and the page is
                        ' skipped. The other pages of the selection carry on.
                        If i = 0 Then
                            dtChanges.Rows.Remove(dr)
                            c = c + 1
                            Continue While
                        Else

                            oGdPictureImaging.Rotate(i, System.Drawing.RotateFlipType.Rotate90FlipNone)
                        End If
                        Dim brishname As String
                        Dim l, n As Integer
                        ' A file whose name begins with an underscore gets the name Etmpscan0 in a
                        ' folder named after the page id, and that folder is created here. The
                        ' other branch expects the folder to exist already.
                        If FileName.Substring(FileName.LastIndexOf("\") + 1).StartsWith("_") Then
                            brishname = "Etmpscan0"
                            Directory.CreateDirectory(strScanFolderName & PageId)
                        Else
                            ' The digits between index 8 and the first dot are read and
                            ' incremented. For example, Etmpscan3.tif gives n = 9, Substring(8, 1)
                            ' = "3" and l = 4, so the new name is Etmpscan4. If those characters
                            ' are not numeric, CInt throws and the catch block ends the whole
                            ' loop.
                            n = System.IO.Path.GetFileName(FileName).IndexOf(".")
                            l = CInt(System.IO.Path.GetFileName(FileName).Substring(8, n - 8)) + 1
                            brishname = String.Format("Etmpscan{0}", l)
                        End If

                        ' The original extension, lower-cased before comparison, picks the save
                        ' format. For TIFF, icompression selects LZW (0), CCITT4 (1) or JPEG (2)
                        ' compression.
                        If FileName.ToLower(Cl_En).EndsWith("tif") Then
                            FileName = strScanFolderName & PageId & "\" & brishname & ".tif"
                            If icompression = 0 Then
                                oGdPictureImaging.SaveAsTIFF(i, strScanFolderName & PageId & "\" & brishname & ".tif", TiffCompression.TiffCompressionLZW)
                            ElseIf icompression = 1 Then
                                oGdPictureImaging.SaveAsTIFF(i, strScanFolderName & PageId & "\" & brishname & ".tif", TiffCompression.TiffCompressionCCITT4)
                            ElseIf icompression = 2 Then
                                oGdPictureImaging.SaveAsTIFF(i, strScanFolderName & PageId & "\" & brishname & ".tif", TiffCompression.TiffCompressionJPEG)
                            End If
                        ElseIf FileName.ToLower(Cl_En).EndsWith("jpg") Then
                            FileName = strScanFolderName & PageId & "\" & brishname & ".jpg"
                            oGdPictureImaging.SaveAsJPEG(i, strScanFolderName & PageId & "\" & brishname & ".jpg")
                        ElseIf FileName.ToLower(Cl_En).EndsWith("bmp") Then
                            FileName = strScanFolderName & PageId & "\" & brishname & ".bmp"
                            oGdPictureImaging.SaveAsBMP(i, strScanFolderName & PageId & "\" & brishname & ".bmp")
                        ElseIf FileName.ToLower(Cl_En).EndsWith("png") Then
                            FileName = strScanFolderName & PageId & "\" & brishname & ".png"
                            oGdPictureImaging.SaveAsPNG(i, strScanFolderName & PageId & "\" & brishname & ".png")
                        End If

                        ' Rows.Find looks the page up by the CHILD table's primary key. FILENAME
                        ' is then pointed at the newly written file, while the source file is left
                        ' in place.
                        Dim drPage As DataRow = dsscan.Tables("CHILD").Rows.Find(currdocpageinfo.PageId)
                        drPage("FILENAME") = FileName
                        ' Each page's image handle is released inside the loop, so only one
                        ' rotated page is held in memory at a time.
                        oGdPictureImaging.ReleaseGdPictureImage(i)
                        c = c + 1
                        arrCurrentDocid.Add(PageId)
                    End While
                    dvScan.UpdateImage(arrCurrentDocid)
                    ' The FILENAME edits are committed before SerialiseDataset runs.
                    dsscan.Tables("CHILD").AcceptChanges()
                    SerialiseDataset()
                    tbtnUndo.Enabled = True
                Else
                    ' With nothing selected, the handler returns before OptimizeMemory and records
                    ' no change.
                    Exit Sub
                End If
            End If

            OptimizeMemory()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused page after a Yes/No confirmation. It logs the deletion and removes the
    ''' page from the viewer and the dataset. It then focuses a neighbouring page of the same
    ''' document, reloads its image and refreshes the page and document captions.
    ''' </summary>
    Private Sub tbtnPgViewDelPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPgViewDelPg.ItemClick
        Try
            ' Confirm to delete page or not ? Issue No. : 00039 : SCANNER
            If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A304"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then


                Dim arlpageinfo As New ArrayList

                Dim iPostionPage As Integer = 0
                Dim iDocid As Integer
                ' The displayed page is about to disappear, so its image handle is freed first.
                If Main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                End If
                Dim dr As DataRow
                dr = dtChanges.NewRow
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ACTIONID") = ActionId.DeletePage
                dr("VIEWMODE") = 1
                dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                dr("UNDOFLAG") = 0
                dr("CURRENT_PAGENAME") = strCurrentfilename
                dr("PAGEID") = iCurrtentPageID
                dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_delpg
                dtChanges.Rows.Add(dr)
                ' Unlike the other handlers, this one commits dtChanges right after adding the
                ' deletion row.
                dtChanges.AcceptChanges()
                ' The dataset row is found by iCurrtentPageID, while the viewer deletion below
                ' uses the focused page's id. Both are expected to name the same page.
                Dim drsel As DataRow = dsscan.Tables("CHILD").Rows.Find(iCurrtentPageID)
                iDocid = drsel("DOCID")

                arlpageinfo.Add(dvScan.GetFocusedPageInfo.PageId)
                iPostionPage = dvScan.GetFocusedPageInfo.OrderId

                ' The next page after the deleted one (by POSITIONS) wins. If there is none,
                ' qpage2 takes the nearest earlier page. For example, with positions 1 to 4,
                ' deleting position 2 focuses position 3 and deleting position 4 also focuses
                ' position 3. Deleting the only page leaves iTempPageID at -1.
                Dim qpage1 = From r As DataRow In dsscan.Tables("CHILD") Where (Not r.RowState = DataRowState.Deleted) AndAlso r.Item("DOCID") = iDocid AndAlso CInt(r.Item("POSITIONS")) > iPostionPage Order By CInt(r.Item("POSITIONS")) Select r
                Dim iTempPageID As Integer = -1
                ' These queries run lazily, so Count and the For Each loop each evaluate them.
                ' Both run before drsel is deleted, and the position filter already excludes the
                ' deleted page.
                If qpage1.Count > 0 Then
                    For Each row As DataRow In qpage1
                        iTempPageID = CInt(row.Item("PAGEID"))
                        Exit For
                    Next
                Else
                    Dim qpage2 = From r As DataRow In dsscan.Tables("CHILD") Where (Not r.RowState = DataRowState.Deleted) AndAlso r.Item("DOCID") = iDocid AndAlso CInt(r.Item("POSITIONS")) < iPostionPage Order By CInt(r.Item("POSITIONS")) Descending Select r
                    If qpage2.Count > 0 Then
                        For Each row As DataRow In qpage2
                            iTempPageID = CInt(row.Item("PAGEID"))
                            Exit For
                        Next
                    End If
                End If

                ' The page is removed from the viewer first. The data row is then deleted and the
                ' deletion committed, after which any document left with no pages is dropped from
                ' the viewer.
                dvScan.DeletePages(arlpageinfo)
                drsel.Delete()
                dsscan.AcceptChanges()
                dvScan.DeleteAllEmptyDocument()
                tbtnUndo.Enabled = True
                ' ipagecnt counts the remaining CHILD rows across all documents, not just the
                ' current one.
                ipagecnt = (From r As DataRow In dsscan.Tables("CHILD") Select r.Item("PAGEID")).Count
                iundocntr = iundocntr + 1
                SerialiseDataset()
                enable_Disable_Import(0)
                SetBlns()
                ' The neighbour must be focused in dvScan before its file name and id can be read
                ' back as the new current page.
                If iTempPageID <> -1 Then
                    dvScan.SetPageFocus(iDocid, iTempPageID)
                    If dsscan.Tables("CHILD").Rows.Count > 0 Then
                        strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
                        iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
                        Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                        ' If the neighbour's file cannot be loaded, the handler returns here,
                        ' leaving the captions unchanged and skipping OptimizeMemory.
                        If Main_image_id = 0 Then
                            Exit Sub
                        Else

                            GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                        End If
                        iDocPageCount = dvScan.GetFocusedDocumentPageCount ' Statusbar item issue
                        ' The page caption reads "position/count", or 0/0 when the focused
                        ' document reports no pages.
                        If iDocPageCount <= 0 Then
                            tbstPageno.Caption = My.Resources.App_Page & ": 0/0"
                        Else
                            tbstPageno.Caption = My.Resources.App_Page & ": " & dvScan.CurrentPagePosition & "/" & iDocPageCount
                        End If
                        Dim iCrntDocId As Integer
                        iCrntDocId = dvScan.GetFocusedDocInfo.DocId
                        ' The document caption shows iCrntDoc over the number of MASTER rows, or
                        ' 0/0 when there are none.
                        iCrntDoc = CurrentDocIndx(iCrntDocId)
                        Dim idoccount As Integer
                        idoccount = dsscan.Tables("MASTER").Rows.Count()
                        If (idoccount <= 0) Then
                            bstDoc.Caption = My.Resources.Scanner_bstDoc_Caption & " 0/0"
                        Else
                            bstDoc.Caption = My.Resources.Scanner_bstDoc_Caption & " " & iCrntDoc & "/" & idoccount
                        End If
                    Else
                        ' With no page left to show, the handler clears the page viewer and
                        ' switches the toggles to thumbnail view.
                        GdViewer1.Clear()
                        tbtnPageView.Checked = False
                        tbtnThumbnail.Checked = True
                    End If
                Else
                    GdViewer1.Clear()
                    tbtnPageView.Checked = False
                    tbtnThumbnail.Checked = True
                End If
            End If


            OptimizeMemory()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Despeckles the current in-memory image. The change is logged and the thumbnail refreshed
    ''' only when GdPicture reports OK, although Undo is enabled before the call regardless of the
    ''' outcome.
    ''' </summary>
    Private Sub tbtnDespek_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDespek.ItemClick
        Try
            tbtnUndo.Enabled = True


            If oGdPictureImaging.FxDespeckle(Main_image_id) = GdPictureStatus.OK Then

                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                Dim dr As DataRow
                dr = dtChanges.NewRow
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ACTIONID") = ActionId.Despeckle
                dr("VIEWMODE") = 1
                dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                dr("UNDOFLAG") = 0
                dr("CURRENT_PAGENAME") = strCurrentfilename
                dr("PAGEID") = iCurrtentPageID
                dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_despeck
                dtChanges.Rows.Add(dr)

                ShowPageAfterChanges()

                SetBlns()
                Dim arrCurrentDocid As New ArrayList
                arrCurrentDocid.Add(iCurrtentPageID)
                dvScan.UpdateImage(arrCurrentDocid)
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets every interactive tool flag, hides the crop bar and restores the default cursor. Its
    ''' own catch shows the error directly, without logging and without checking show_error.
    ''' </summary>
    Private Sub SetBlns()
        Try
            BarCrop.Visible = False
            blnerase = False
            blnhighlight = False 'Highlight 09072010
            blnstamp = False 'Image Stamp 13072010
            blnselectionerase = False
            blnZoneOCR = False
            tbtbZoneOCR.Down = False
            GdViewer1.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Serves two buttons. tbtnDeskew works on the thumbnail selection: selected pages first, or
    ''' every page of the selected documents if no page is selected. tbtnDeskewPg deskews the page
    ''' already loaded in page view.
    ''' </summary>
    Private Sub tbtnDeskew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeskew.ItemClick, tbtnDeskewPg.ItemClick
        Try
            If e.Item Is tbtnDeskew Then
                tbtnUndo.Enabled = True
                Dim arcurpageinfo As ArrayList
                Dim arcurdocinfo As ArrayList
                arcurpageinfo = dvScan.GetSelectedPageInfo
                arcurdocinfo = dvScan.GetSelectedDocInfo
                If arcurpageinfo.Count > 0 Then
                    Dim arrCurrentDocid As New ArrayList
                    Dim i As Integer
                    For i = 0 To arcurpageinfo.Count - 1
                        Dim lpageinfo As DVImageViewer.DVViewer.PageDetails = arcurpageinfo(i)
                        If lpageinfo Is Nothing Then Continue For
                        iCurrtentPageID = lpageinfo.PageId
                        strCurrentfilename = lpageinfo.FileName
                        ' Main_image_id is reused for each page in turn, so the previous handle is
                        ' released before the next file is loaded.
                        oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                        Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                        ' Pages that cannot be loaded are skipped, and the rest of the selection
                        ' carries on.
                        If Main_image_id = 0 Then Continue For
                        If oGdPictureImaging.AutoDeskew(Main_image_id) = GdPictureStatus.OK Then
                            Dim dr As DataRow
                            dr = dtChanges.NewRow
                            dr("PKID") = pkChangeid + 1
                            ' Here each page gets its own PKID. For example, deskewing three pages
                            ' after pkChangeid 4 gives ids 5, 6 and 7, unlike the shared id used
                            ' by rotate.
                            pkChangeid = pkChangeid + 1
                            dr("ACTIONID") = ActionId.Deskew
                            dr("VIEWMODE") = 0
                            dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                            dr("UNDOFLAG") = 0
                            dr("CURRENT_PAGENAME") = strCurrentfilename
                            dr("PAGEID") = iCurrtentPageID
                            dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_deskew
                            dtChanges.Rows.Add(dr)
                            ShowPageAfterChanges()
                            SetBlns()
                            ' Only pages whose deskew returned OK are passed to UpdateImage.
                            arrCurrentDocid.Add(iCurrtentPageID)
                        End If
                    Next
                    dvScan.UpdateImage(arrCurrentDocid)

                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Exit Sub ' End of if pageinfo.count > 0
                ElseIf arcurdocinfo.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To arcurdocinfo.Count - 1
                        Dim ldocinfo As DVImageViewer.DVViewer.DocDetails = arcurdocinfo(i)
                        If ldocinfo IsNot Nothing Then
                            ' Every CHILD row with the document's DOCID is taken, in table order,
                            ' and each page is deskewed from its stored FILENAME.
                            Dim currdocpageinfo = From r As DataRow In dsscan.Tables("CHILD") Select r Where r.Item("DOCID") = ldocinfo.DocId
                            If currdocpageinfo.Count > 0 Then
                                Dim arrCurrentDocid As New ArrayList
                                For Each row As DataRow In currdocpageinfo
                                    iCurrtentPageID = row.Item("PAGEID")
                                    strCurrentfilename = row.Item("FILENAME")
                                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)

                                    Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                    If Main_image_id = 0 Then Continue For
                                    If oGdPictureImaging.AutoDeskew(Main_image_id) = GdPictureStatus.OK Then

                                        Dim dr As DataRow
                                        dr = dtChanges.NewRow
                                        dr("PKID") = pkChangeid + 1
                                        pkChangeid = pkChangeid + 1
                                        dr("ACTIONID") = ActionId.Deskew
                                        dr("VIEWMODE") = 0
                                        dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                                        dr("UNDOFLAG") = 0
                                        dr("CURRENT_PAGENAME") = strCurrentfilename
                                        dr("PAGEID") = iCurrtentPageID
                                        dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_deskew
                                        dtChanges.Rows.Add(dr)

                                        ShowPageAfterChanges()
                                        SetBlns()
                                        arrCurrentDocid.Add(iCurrtentPageID)
                                    End If

                                Next
                                ' The thumbnails are refreshed once per document, after all of
                                ' that document's pages are processed.
                                dvScan.UpdateImage(arrCurrentDocid)
                                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                            End If
                        End If
                    Next
                    Exit Sub
                End If
            Else
                ' In page view the deskew works on the image already loaded in Main_image_id, and
                ' the result is shown straight away in GdViewer1.
                tbtnUndo.Enabled = True
                If oGdPictureImaging.AutoDeskew(Main_image_id) = GdPictureStatus.OK Then

                    Dim arrCurrentDocid As New ArrayList
                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                    Dim dr As DataRow
                    dr = dtChanges.NewRow
                    dr("PKID") = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    dr("ACTIONID") = ActionId.Deskew
                    ' VIEWMODE 1 marks this row as a page-view edit, unlike the batch rows above,
                    ' which use 0.
                    dr("VIEWMODE") = 1
                    dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                    dr("UNDOFLAG") = 0
                    dr("CURRENT_PAGENAME") = strCurrentfilename
                    dr("PAGEID") = iCurrtentPageID
                    dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_deskew
                    dtChanges.Rows.Add(dr)

                    ShowPageAfterChanges()
                    SetBlns()
                    arrCurrentDocid.Add(iCurrtentPageID)
                    dvScan.UpdateImage(arrCurrentDocid)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Prepares a crop rather than applying one; no image change or change row is made here. It
    ''' places a default selection inset by 15 on each side of the visible area, so a visible area
    ''' at (0,0) sized 800x600 gives a rectangle at (15,15) sized 770x570.
    ''' </summary>
    Private Sub tbtnCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCrop.ItemClick
        Try

            GdViewer1.ClearRect()

            Dim ReturnX, ReturnY, ReturnW, ReturnH As Integer
            GdViewer1.GetDisplayedArea(ReturnX, ReturnY, ReturnW, ReturnH)
            GdViewer1.SetRectCoordinatesOnDocument(ReturnX + 15, ReturnY + 15, ReturnW - 30, ReturnH - 30)


            ' Area-selection mode lets the user drag or resize the proposed rectangle.
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection
            ' The tool flags are cleared inline, as SetBlns does, but the cursor is left alone.
            ' The crop bar is hidden while the fields are set and shown again at the end.
            BarCrop.Visible = False
            blnerase = False
            blnhighlight = False 'Highlight 09072010
            blnstamp = False 'Image stamp 13072010
            blnselectionerase = False
            blnZoneOCR = False
            tbtbZoneOCR.Down = False
            Dim x, y, w, h As Integer
            ' The spin editors are filled only when a rectangle exists, showing its height and
            ' width in document coordinates.
            If GdViewer1.IsRect = True Then
                GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
                tbspnHeight.EditValue = h
                tbspnWidth.EditValue = w
            End If
            BarCrop.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes the borders from the current in-memory image. The change is logged and the thumbnail
    ''' refreshed only when CropBorders returns OK; this handler does not touch the Undo button.
    ''' </summary>
    Private Sub tbtnBorderRemoval_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnBorderRemoval.ItemClick
        Try

            If oGdPictureImaging.CropBorders(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)


                Dim dr As DataRow
                dr = dtChanges.NewRow
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ACTIONID") = ActionId.RemoveBorder
                dr("VIEWMODE") = 1
                dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                dr("UNDOFLAG") = 0
                dr("CURRENT_PAGENAME") = strCurrentfilename
                dr("PAGEID") = iCurrtentPageID
                dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rmvbrdr
                dtChanges.Rows.Add(dr)

                ShowPageAfterChanges()

                SetBlns()
                Dim arrCurrentDocid As New ArrayList
                arrCurrentDocid.Add(iCurrtentPageID)
                dvScan.UpdateImage(arrCurrentDocid)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

End Class
