' Scans pages from the default TWAIN source with GdPicture, writes each page to a temporary image
' file and records it as a CHILD row in the dsscan data set and as a page in the dvScan viewer.
' SimpleScan creates one MASTER document row and a blank viewer document, applies the form's scan
' options to the source, and then loops over acquired images. After each feeder batch, a dialog
' lets the user scan more, scan the reverse side or stop, and the source is reopened with the same
' options. The page counters ipagecnt and iRvrsPgCnt, the flag ireverse and the file name pattern
' strfilename are form fields shared by both scan routines. The helper methods apply the negative
' effect, set threshold, brightness and contrast, and build page thumbnails.
Imports DVImageViewer
Imports DevExpress.XtraEditors
Imports GdPicture
Imports System.Data.SqlClient
Imports DevExpress.XtraLayout
Imports DVCommon.ModMain

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs one complete scan session into a new document. The TWAIN source and source manager are
    ''' always closed in the Finally block unless blnExit is set, so an early exit or an exception
    ''' still releases the scanner.
    ''' </summary>
    Private Sub SimpleScan()
        Dim dr As DataRow
        Try
            Dim strbufferfilename As String
            ' Clears the list of file paths that ThumbnailCreate reads by index, so old entries
            ' from an earlier session are not reused.
            arr.Clear()
            ' The format index picks the temp file extension and whether the source may hand over
            ' several images in one session. Indices 0 and 1 also open GdPicture's multipage TIFF
            ' writer. Indices 3 to 5 (JPEG, BMP, PNG) turn multi-transfer off, and the loop below
            ' ends after their first page.
            If (cmbFileFormat.SelectedIndex = 0 Or cmbFileFormat.SelectedIndex = 1) Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                ' strfilename is a String.Format pattern. Page number 3 turns it into
                ' "_tmpScan3.tif", which is then prefixed with strScanFolderName.
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 3 Then
                strfilename = "_tmpScan{0}.jpg"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            ElseIf cmbFileFormat.SelectedIndex = 4 Then
                strfilename = "_tmpScan{0}.bmp"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            ElseIf cmbFileFormat.SelectedIndex = 5 Then
                strfilename = "_tmpscan{0}.png"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            End If

            ' Each session builds exactly one document with id 1. The same value is used as the
            ' MASTER row's DOCID and ORDERID and as the viewer group id, and every CHILD row below
            ' refers back to it.
            iDocucnt = 1
            dr = dsscan.Tables("MASTER").NewRow
            dr("DOCID") = iDocucnt
            ' The document name is the default name unless the user chose a custom name, in which
            ' case the trimmed text box value is used after RemoveUnreadablechrs.
            If Not blncustomname = True Then
                dr("DOCNAME") = strDefFileNm
            Else
                dr("DOCNAME") = RemoveUnreadablechrs(txtSimFlNm.Text.Trim)
            End If

            dr("ORDERID") = iDocucnt
            dsscan.Tables("MASTER").Rows.Add(dr)
            ' Simgroup holds the viewer's handle for the new blank document, and each accepted
            ' page is added to it through dvScan.AddPage.
            Simgroup = dvScan.CreateBlankDocument(iDocucnt, dr("DOCNAME"), iDocucnt)
            ' Stores profile details for the document id: the text box name, folder, selected
            ' section and description. These use the text box value even when the default name was
            ' used for DOCNAME.
            PropProfSim.setFiledetailsprofiledata(iDocucnt.ToString, RemoveUnreadablechrs(txtSimFlNm.Text.Trim), strfolderid, lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "", 2, "")
            ' If the source cannot be opened, nothing is scanned and the A35 message is shown. The
            ' MASTER row and the blank document created above still exist at that point.
            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                ' With the driver UI hidden, the form's own brightness, paper, resolution and mode
                ' settings are pushed to the source and auto size is turned off. With the driver
                ' UI shown, those choices are left to the driver and auto size is turned on.
                If chkScanUI.Checked = False Then
                    oGdPictureImaging.TwainSetAutoSize(False)
                    setBrit_cont_thresh()
                    setpapersize()
                    setresolution()
                    setscanmode()
                Else
                    oGdPictureImaging.TwainSetAutoSize(True)
                End If
                If chkScanUI.Checked = True Then
                    oGdPictureImaging.TwainSetHideUI(False)
                Else
                    oGdPictureImaging.TwainSetHideUI(True)
                End If
                If chkDplx.Checked = True Then
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
                End If

                ' blnfeeder switches feeder selection, auto feed and auto scan together, so a
                ' feeder session pulls every sheet without stopping.
                If blnfeeder = True Then

                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True)
                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)
                End If
                If chkAutoDeskew.Checked = True Then
                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                End If

                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If

                ' Black-and-white pixel type is requested only for format index 0. When appending,
                ' it is requested only if the save target ends in TIF or TIFF. Without appending,
                ' it is always requested for that index.
                If blnApndFlg Then
                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                        End If
                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                    End If
                End If

                ' Each pass acquires one image. A zero image id means the acquisition failed or
                ' was cancelled, which shows the A35 message and ends the session.
                Do
                    '' implementing transfer 
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then
                        ' ScanPref may invert the image in place before the blank-page test. The
                        ' blank check therefore runs on the image as it will be saved.
                        ScanPref(m_imageid)
                        Dim blnpageinclude As Boolean
                        blnpageinclude = False
                        ' A page is kept unless blank-page skipping is on and IsBlank reports the
                        ' image blank, using the spin editor value as its threshold.
                        If chkSkpBlnkPg.Checked = False Then
                            blnpageinclude = True
                        Else
                            If oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = False Then
                                blnpageinclude = True
                            Else
                                blnpageinclude = False
                            End If
                        End If
                        If blnpageinclude = True Then

                            ' Front-side pages advance ipagecnt and reverse-side pages advance
                            ' iRvrsPgCnt. Their sum gives each file a distinct number. For
                            ' example, three front pages are files 1 to 3, and the first back page
                            ' after them is file 4.
                            If ireverse = 1 Then
                                iRvrsPgCnt = iRvrsPgCnt + 1
                            Else
                                ipagecnt = ipagecnt + 1
                            End If
                            strbufferfilename = String.Format(strfilename, ipagecnt + iRvrsPgCnt)
                            ' CCITT4 compression is used only for format index 0 and records
                            ' icompression = 1. LZW for indices 1 and 2 records 0. The JPEG, BMP
                            ' and PNG branches leave icompression unchanged.
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0 ' tiff(Multi)
                                    ' When appending, the page is saved only if the target ends in
                                    ' PDF, TIF or TIFF. Both cases use CCITT4.
                                    If blnApndFlg Then
                                        If strsaveto.ToUpper(Cl_En).EndsWith("PDF") Then
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1
                                        ElseIf strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIF") Then
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1
                                        End If
                                    Else
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1
                                    End If
                                Case 1 ' tiff(Single)
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2 ' tiff(Black and White)
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3 ' jpg
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName & strbufferfilename)
                                Case 4 ' bmp
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName & strbufferfilename)
                                Case 5 ' png
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName & strbufferfilename)
                            End Select


                            dr = dsscan.Tables("CHILD").NewRow
                            dr("DOCID") = iDocucnt

                            ' PAGEID is the viewer's current maximum page id on both paths.
                            ' ORDERID places each page in the document.
                            If ireverse = 1 Then
                                dr("PAGEID") = dvScan.GetMaxPageId()
                                ' Back pages are scanned in reverse stack order and slotted
                                ' between front pages with half steps. With ipagecnt = 3, back
                                ' pages 1, 2 and 3 get 3.5, 2.5 and 1.5, so the final order is 1,
                                ' 1.5, 2, 2.5, 3, 3.5.
                                If iRvrsPgCnt <= ipagecnt Then
                                    dr("ORDERID") = ipagecnt - iRvrsPgCnt + 1.5
                                Else
                                    ' Once there are more back pages than front pages, this works
                                    ' out to iRvrsPgCnt itself. For example, the fourth back page
                                    ' over three fronts gets 4.
                                    dr("ORDERID") = ipagecnt + (iRvrsPgCnt - ipagecnt)
                                End If
                            Else
                                dr("PAGEID") = dvScan.GetMaxPageId()
                                ' Front pages are numbered by their running count, so a blank page
                                ' skipped earlier leaves a gap in the order ids.
                                dr("ORDERID") = ipagecnt
                            End If
                            dr("FILENAME") = strScanFolderName & strbufferfilename
                            dsscan.Tables("CHILD").Rows.Add(dr)
                            OptimizeMemory()
                            ' The row's values, not the local counters, are passed to the viewer,
                            ' so the viewer page and the CHILD row stay in step.
                            dvScan.AddPage(Simgroup, dr("PAGEID"), dr("DOCID"), dr("ORDERID"), dr("FILENAME"))
                        Else
                            ' A skipped blank page still advances the matching counter and shows
                            ' the blank-page toolbar item. Later pages and file names therefore
                            ' keep their physical position in the stack.
                            If chkSkpBlnkPg.Checked = True Then
                                If oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = True Then
                                    tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                    If ireverse = 1 Then
                                        iRvrsPgCnt = iRvrsPgCnt + 1
                                    Else
                                        ipagecnt = ipagecnt + 1
                                    End If
                                End If
                            End If
                        End If
                        ' The GdPicture image is released for every acquired image, kept or
                        ' skipped, before the next acquisition. The forced collection and
                        ' OptimizeMemory keep memory down across long feeder runs.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)


                        System.GC.Collect()
                        ' Single-image formats stop after one page, closing the source without
                        ' offering the scan-more dialog.
                        If cmbFileFormat.SelectedIndex > 2 Then
                            oGdPictureImaging.TwainCloseSource()
                            Exit Do
                        End If
                        TotalPagecount()
                    Else
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do
                    End If
                    ''scan more pages
                    If oGdPictureImaging.TwainGetState() <= 5 Then

                        ' The source is closed before the dialog, so every continuation reopens it
                        ' below and applies all options again.
                        oGdPictureImaging.TwainCloseSource()
                        Dim iresponse As Integer
                        ' The dialog gets the current reverse flag and blndonescanning. Its flags
                        ' are read in order, and later ones overwrite earlier ones: "done" wins
                        ' over "reverse side", which wins over "scan more".
                        Dim dlgScan As New frmdialogscan(ireverse, blndonescanning)
                        If dlgScan.ShowDialog = Windows.Forms.DialogResult.OK Then

                            If dlgScan.blnscanmore = True Then
                                iresponse = 1
                            End If
                            If dlgScan.blnreverseside = True Then
                                iresponse = 2
                            End If
                            If dlgScan.blndonescanning Then
                                iresponse = 3

                            End If

                        Else
                            ' Closing the dialog other than with OK counts as done. An OK with no
                            ' flag set leaves iresponse at 0 and continues in front-side mode.
                            iresponse = 3
                        End If

                        If iresponse <> 3 Then
                            blnresponse = True
                            If iresponse = 2 Then
                                ' ireverse = 1 makes the following pages count as back pages and
                                ' take the interleaved half-step order ids.
                                ireverse = 1
                            Else

                                ireverse = 0
                            End If
                            ' The source is reopened with the same settings as the first opening,
                            ' except that auto size is not set again here and multi-transfer is
                            ' forced on. If reopening fails, the A35 message ends the loop.
                            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                                If chkScanUI.Checked = False Then
                                    setBrit_cont_thresh()
                                    setpapersize()
                                    setresolution()
                                    setscanmode()
                                End If
                                If chkScanUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                oGdPictureImaging.TwainSetMultiTransfer(True)
                                If blnfeeder = True Then
                                    oGdPictureImaging.TwainSelectFeeder(True)
                                    oGdPictureImaging.TwainSetAutoFeed(True)
                                    oGdPictureImaging.TwainSetAutoScan(True)
                                Else
                                    oGdPictureImaging.TwainSelectFeeder(False)
                                    oGdPictureImaging.TwainSetAutoFeed(False)
                                    oGdPictureImaging.TwainSetAutoScan(False)
                                End If
                                If chkAutoDeskew.Checked = True Then
                                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                                Else
                                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                                End If
                                If chkHdIndi.Checked = True Then
                                    oGdPictureImaging.TwainSetIndicators(False)
                                Else
                                    oGdPictureImaging.TwainSetIndicators(True)
                                End If
                                If blnApndFlg Then
                                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                                        End If
                                    End If
                                Else
                                    If cmbFileFormat.SelectedIndex = 0 Then
                                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                                    End If
                                End If
                                If chkScanUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                If chkDplx.Checked = True Then
                                    oGdPictureImaging.TwainEnableDuplex(True)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(False)
                                End If
                            Else
                                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False
                            End If
                        Else
                            blnresponse = False

                        End If
                    Else
                        ' More images are pending from the source, so the loop continues with the
                        ' next acquisition.
                        blnresponse = True
                    End If
                Loop Until blnresponse = False
                ' Back pages carry fractional order ids, and the gallery is refilled from the last
                ' document when any were added.
                If iRvrsPgCnt > 0 Then
                    dvScan.FillGallery(DVViewer.SelectDocPosition.dsLast, -1, -1)

                End If
                ' The reverse-side state is cleared so the next session starts in front-side mode.
                ' ipagecnt is not reset here.
                ireverse = 0
                iRvrsPgCnt = 0
            Else
                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Cleanup is skipped when blnExit is set. Otherwise the viewer moves to the last
            ' document and the TWAIN source and source manager are closed.
            If Not blnExit Then
                dvScan.MoveDocumentPosition(DVViewer.MoveTo.dsLastDocument)
                oGdPictureImaging.TwainCloseSource()
                oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
                OptimizeMemory()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs the same acquisition loop as SimpleScan on an already prepared session. It does not
    ''' clear arr, set strfilename or iDocucnt, or create a MASTER row or viewer document, so those
    ''' must already be set. Pages are recorded only in the CHILD table, with no AddPage call. Its
    ''' Finally block cleans up whatever the value of blnExit.
    ''' </summary>
    Private Sub SimpleScan_test()
        Dim dr As DataRow
        Try
            Dim strbufferfilename As String
            ' On the first opening, only UI, indicator, feeder, resolution and pixel type options
            ' are applied. Paper size, scan mode, brightness, duplex and deskew are applied only
            ' when the source is reopened after the dialog.
            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                If chkScanUI.Checked = True Then
                    oGdPictureImaging.TwainSetHideUI(False)
                Else
                    oGdPictureImaging.TwainSetHideUI(True)
                End If
                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If
                ' Unlike SimpleScan, the first opening sets auto feed and auto scan without
                ' calling TwainSelectFeeder.
                If blnfeeder = True Then
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True)
                Else
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)
                End If
                If chkScanUI.Checked = False Then
                    setresolution()
                Else
                    oGdPictureImaging.TwainSetAutoSize(True)
                End If

                If blnApndFlg Then
                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                        End If
                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                    End If
                End If

                Do
                    '' implementing transfer 
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then
                        ScanPref(m_imageid)
                        Dim blnpageinclude As Boolean
                        blnpageinclude = False
                        If chkSkpBlnkPg.Checked = False Then
                            blnpageinclude = True
                        Else
                            If oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = False Then
                                blnpageinclude = True
                            Else
                                blnpageinclude = False
                            End If
                        End If
                        If blnpageinclude = True Then
                            If ireverse = 1 Then
                                iRvrsPgCnt = iRvrsPgCnt + 1
                            Else
                                ipagecnt = ipagecnt + 1
                            End If
                            ' File numbering, compression choice and order ids follow the same
                            ' rules as in SimpleScan, including half-step order ids for
                            ' reverse-side pages.
                            strbufferfilename = String.Format(strfilename, ipagecnt + iRvrsPgCnt)

                            Select Case cmbFileFormat.SelectedIndex
                                Case 0 ' tiff(Multi)
                                    If blnApndFlg Then
                                        If strsaveto.ToUpper(Cl_En).EndsWith("PDF") Then
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1
                                        ElseIf strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIF") Then
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1
                                        End If
                                    Else
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1
                                    End If
                                Case 1 ' tiff(Single)
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2 ' tiff(Black and White)
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strbufferfilename, GdPicture.TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3 ' jpg
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName & strbufferfilename)
                                Case 4 ' bmp
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName & strbufferfilename)
                                Case 5 ' png
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName & strbufferfilename)
                            End Select


                            dr = dsscan.Tables("CHILD").NewRow
                            dr("DOCID") = iDocucnt

                            If ireverse = 1 Then
                                dr("PAGEID") = dvScan.GetMaxPageId()
                                If iRvrsPgCnt <= ipagecnt Then
                                    dr("ORDERID") = ipagecnt - iRvrsPgCnt + 1.5
                                Else
                                    dr("ORDERID") = ipagecnt + (iRvrsPgCnt - ipagecnt)
                                End If
                            Else
                                dr("PAGEID") = dvScan.GetMaxPageId()
                                dr("ORDERID") = ipagecnt
                            End If
                            dr("FILENAME") = strScanFolderName & strbufferfilename
                            dsscan.Tables("CHILD").Rows.Add(dr)
                            ' The new row is committed at once, so the CHILD table shows no
                            ' pending added rows after each page.
                            dsscan.Tables("CHILD").AcceptChanges()
                            OptimizeMemory()
                        Else
                            ' Skipped blank pages still advance the counters and show the
                            ' blank-page toolbar item, as in SimpleScan.
                            If chkSkpBlnkPg.Checked = True Then
                                If oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = True Then
                                    tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                    If ireverse = 1 Then
                                        iRvrsPgCnt = iRvrsPgCnt + 1
                                    Else
                                        ipagecnt = ipagecnt + 1
                                    End If
                                End If
                            End If
                        End If
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)

                        System.GC.Collect()
                        ' JPEG, BMP and PNG again end the session after the first page.
                        If cmbFileFormat.SelectedIndex > 2 Then
                            oGdPictureImaging.TwainCloseSource()
                            Exit Do
                        End If
                        TotalPagecount()
                    Else
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do
                    End If
                    ''scan more pages
                    If oGdPictureImaging.TwainGetState() <= 5 Then
                        oGdPictureImaging.TwainCloseSource()
                        Dim iresponse As Integer
                        Dim dlgScan As New frmdialogscan(ireverse, blndonescanning)
                        If dlgScan.ShowDialog = Windows.Forms.DialogResult.OK Then

                            If dlgScan.blnscanmore = True Then
                                iresponse = 1
                            End If
                            If dlgScan.blnreverseside = True Then
                                iresponse = 2
                            End If
                            If dlgScan.blndonescanning Then
                                iresponse = 3

                            End If

                        Else
                            iresponse = 3
                        End If

                        If iresponse <> 3 Then
                            blnresponse = True
                            If iresponse = 2 Then
                                ireverse = 1
                            Else

                                ireverse = 0
                            End If
                            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                                If chkScanUI.Checked = False Then
                                    setBrit_cont_thresh()
                                    setpapersize()
                                    setresolution()
                                    setscanmode()
                                End If
                                If chkScanUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                oGdPictureImaging.TwainSetMultiTransfer(True)
                                If blnfeeder = True Then
                                    oGdPictureImaging.TwainSelectFeeder(True)
                                    oGdPictureImaging.TwainSetAutoFeed(True)
                                    oGdPictureImaging.TwainSetAutoScan(True)
                                Else
                                    oGdPictureImaging.TwainSelectFeeder(False)
                                    oGdPictureImaging.TwainSetAutoFeed(False)
                                    oGdPictureImaging.TwainSetAutoScan(False)
                                End If
                                If chkAutoDeskew.Checked = True Then
                                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                                Else
                                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                                End If
                                If chkHdIndi.Checked = True Then
                                    oGdPictureImaging.TwainSetIndicators(False)
                                Else
                                    oGdPictureImaging.TwainSetIndicators(True)
                                End If
                                If blnApndFlg Then
                                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                                        End If
                                    End If
                                Else
                                    If cmbFileFormat.SelectedIndex = 0 Then
                                        oGdPictureImaging.TwainSetPixelType(GdPicture.TwainPixelType.TWPT_BW)
                                    End If
                                End If
                                If chkScanUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                If chkDplx.Checked = True Then
                                    oGdPictureImaging.TwainEnableDuplex(True)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(False)
                                End If
                            Else
                                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False
                            End If
                        Else
                            blnresponse = False
                        End If
                    Else
                        blnresponse = True
                    End If
                Loop Until blnresponse = False

                ' Only the reverse-side state is reset. Unlike SimpleScan, the gallery is not
                ' refilled here.
                ireverse = 0
                iRvrsPgCnt = 0
            Else
                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Cleanup runs unconditionally, with no blnExit check.
            dvScan.MoveDocumentPosition(DVViewer.MoveTo.dsLastDocument)
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the file at arr(i) into GdViewer1 and returns a thumbnail of its first page, sized
    ''' picwd by picht on a gray background. It returns Nothing if loading fails, no thumbnail is
    ''' produced or an exception occurs.
    ''' </summary>
    Private Function ThumbnailCreate(ByVal i As Integer) As Bitmap
        Try
            Dim status As GdPictureStatus = (GdViewer1.DisplayFromFile(arr(i)))

            If status = GdPictureStatus.OK Then
                Dim imgid As Integer
                imgid = GdViewer1.GetPageThumbnail(picwd, picht, 1, Drawing.Color.Gray)

                If imgid <> 0 Then
                    ' The bitmap is copied into a new Bitmap before the GdPicture image is
                    ' released, so the returned bitmap does not depend on the released image.
                    ThumbnailCreate = New Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(imgid))
                    oGdPictureImaging.ReleaseGdPictureImage(imgid)
                Else
                    ThumbnailCreate = Nothing
                End If
            Else
                ThumbnailCreate = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            ThumbnailCreate = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Applies the negative effect to the acquired image in place when the negative option is
    ''' checked. Errors are logged and do not stop the scan.
    ''' </summary>
    Private Sub ScanPref(ByRef imgid As Integer)
        Try
            If chkNeg.Checked = True Then
                oGdPictureImaging.FxNegative(imgid)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends either a threshold or a manual brightness and contrast to the open source, picked by
    ''' the mode list of the selected scanner tab. Mode index 0 in either list means threshold.
    ''' </summary>
    Private Sub setBrit_cont_thresh()
        Try
            If rdgScanner.SelectedIndex = 0 Then
                If cmbScanMode.SelectedIndex = 0 Then
                    ' The spin value is mapped linearly around 127. A value of 10 gives 127 + 50.8
                    ' = 177.8, and a value of -10 gives 76.2.
                    oGdPictureImaging.TwainSetThreshold(127 + spnThres.EditValue * 5.08)
                Else
                    ' Auto brightness is turned off first, so the manual values that follow are
                    ' used. A spin value of 5 sends 100 for brightness, and the same factor of 20
                    ' applies to contrast.
                    oGdPictureImaging.TwainSetAutoBrightness(False)
                    oGdPictureImaging.TwainSetBrightness(spnBrig.EditValue * 20)
                    oGdPictureImaging.TwainSetContrast(spnContrast.EditValue * 20)
                End If
            Else
                '' batch
                If cmbBatscanmode.SelectedIndex = 0 Then ' Thresh
                    ' The batch tab uses the same threshold mapping as the simple tab, so one spin
                    ' value gives the same threshold in both modes.
                    oGdPictureImaging.TwainSetThreshold(127 + spnThres.EditValue * 5.08)
                Else ' brig and contrast

                    oGdPictureImaging.TwainSetAutoBrightness(False)
                    oGdPictureImaging.TwainSetBrightness(spnBrig.EditValue * 20)
                    oGdPictureImaging.TwainSetContrast(spnContrast.EditValue * 20)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
