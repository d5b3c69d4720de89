' Runs a TWAIN scanning session that saves each acquired page to disk and adds it to the scan
' dataset and the viewer. If the dataset has no document yet, it first creates one, then opens the
' default source and configures it from the form's controls. It then loops on acquisition until
' the user finishes. Each kept page is written to its own folder named after a new page id, added
' as a CHILD row under the current document, and shown in the viewer. Between batches a dialog
' lets the user scan more, scan the reverse sides, or stop.
Imports System.Drawing.Imaging
Imports System.IO
Imports GdPicture
Imports System.Data.SqlClient
Imports DVCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub SimpleScan_scanmore()
        Dim oDr As DataRow
        Dim fSimgroup As DevExpress.XtraBars.Ribbon.GalleryItemGroup
        Dim fDocID As Integer
        Dim fsfilename As String
        Dim dialog As frmdialogscan
        Dim y As Integer
        Try
            ' Scanning always proceeds in thumbnail view, so page view is turned off if active.
            If tbtnPageView.Checked = True Then
                tbtnThumbnail.Checked = True
                tbtnPageView.Checked = False
            End If
            arr.Clear()
            ' A first document is created only when MASTER is empty. Later calls append pages to
            ' the document numbered by the current iDocucnt.
            If dsscan.Tables("MASTER").Rows.Count = 0 Then
                ' Profile file details and properties are cleared so the new document's profile
                ' starts empty.
                PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                PropProfSim.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                ' iDocucnt is both the new DOCID and its ORDERID, so documents are numbered and
                ' ordered by creation count.
                iDocucnt = iDocucnt + 1
                oDr = dsscan.Tables("MASTER").NewRow()
                oDr("DOCID") = iDocucnt
                ' The document name is the default file name unless a custom name is in use. In
                ' that case the trimmed text box value is used with unreadable characters removed.
                If blncustomname = False Then
                    oDr("DOCNAME") = strDefFileNm
                Else
                    oDr("DOCNAME") = RemoveUnreadablechrs(txtSimFlNm.Text.Trim)
                End If
                oDr("ORDERID") = iDocucnt
                dsscan.Tables("MASTER").Rows.Add(oDr)
                PropProfSim.setFiledetailsprofiledata(iDocucnt.ToString, RemoveUnreadablechrs(txtSimFlNm.Text.Trim), strfolderid, lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.Disable, "")
                fSimgroup = dvScan.CreateBlankDocument(iDocucnt, oDr("DOCNAME"), iDocucnt)
            End If
            ' Every setting below is applied to the source opened here. If no default source
            ' opens, only the message is shown, and the Finally block still closes the source
            ' manager.
            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                ' Brightness, paper size, resolution and mode are pushed only when the scanner's
                ' own UI is hidden. Otherwise the user sets them in that UI.
                If chkScanUI.Checked = False Then
                    setBrit_cont_thresh()
                    setpapersize()
                    setresolution()
                    setscanmode()
                End If
                If chkScanUI.Checked = True Then
                    oGdPictureImaging.TwainSetHideUI(0)
                Else
                    oGdPictureImaging.TwainSetHideUI(1)
                End If
                If chkDplx.Checked = True Then
                    oGdPictureImaging.TwainEnableDuplex(1)
                Else
                    oGdPictureImaging.TwainEnableDuplex(0)
                End If
                ' Feeder, auto-feed and auto-scan are switched together, so a feeder session can
                ' deliver several pages without further prompts.
                If blnfeeder = True Then
                    oGdPictureImaging.TwainSelectFeeder(1)
                    oGdPictureImaging.TwainSetAutoFeed(1)
                    oGdPictureImaging.TwainSetAutoScan(1)
                Else
                    oGdPictureImaging.TwainSelectFeeder(0)
                    oGdPictureImaging.TwainSetAutoFeed(0)
                    oGdPictureImaging.TwainSetAutoScan(0)
                End If
                If chkAutoDeskew.Checked = True Then
                    oGdPictureImaging.TwainSetAutomaticDeskew(1)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(0)
                End If
                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(0)
                Else
                    oGdPictureImaging.TwainSetIndicators(1)
                End If
                If blnApndFlg = True Then
                    ' When appending to an existing file, black-and-white is forced only if that
                    ' file is a TIFF and CCITT4 (format 0) is chosen. CCITT Group 4 compression
                    ' needs bilevel images. Without appending, format 0 alone forces it.
                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                        End If
                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                    End If
                End If
                ' Formats 0 to 2 are TIFF and keep the source open for several transfers. Formats
                ' 3 to 5 take one image per transfer. The file name is fixed per format because
                ' each page gets its own folder.
                If cmbFileFormat.SelectedIndex = 0 OrElse cmbFileFormat.SelectedIndex = 1 Then
                    oGdPictureImaging.TwainSetMultiTransfer(1)
                    oGdPictureImaging.TiffOpenMultiPageForWrite(1)
                    strfilename = "EtmpScan0.tif"
                ElseIf cmbFileFormat.SelectedIndex = 2 Then
                    oGdPictureImaging.TwainSetMultiTransfer(1)
                    strfilename = "EtmpScan0.tif"
                ElseIf cmbFileFormat.SelectedIndex = 3 Then
                    strfilename = "EtmpScan0.jpg"
                    oGdPictureImaging.TwainSetMultiTransfer(0)
                ElseIf cmbFileFormat.SelectedIndex = 4 Then
                    strfilename = "EtmpScan0.bmp"
                    oGdPictureImaging.TwainSetMultiTransfer(0)
                ElseIf cmbFileFormat.SelectedIndex = 5 Then
                    strfilename = "Etmpscan0.png"
                    oGdPictureImaging.TwainSetMultiTransfer(0)
                End If
                ' pkChangeid rises once per call, not once per page.
                pkChangeid = pkChangeid + 1
                Do
                    ' A zero image id means acquisition failed. The else branch then shows a
                    ' message and leaves the loop.
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then
                        ' Scan preferences are applied before the blank test, so the test sees the
                        ' processed image.
                        ScanPref(m_imageid)
                        ' A page is kept unless blank skipping is on and IsBlank reports it blank
                        ' at the threshold from spnBlnkPg.
                        If (chkSkpBlnkPg.Checked = False) OrElse (chkSkpBlnkPg.Checked = True AndAlso oGdPictureImaging.IsBlank(m_imageid, CType(spnBlnkPg.Value, Single)) = False) Then
                            ' Reverse-side pages are counted separately so front-side numbering in
                            ' ipagecnt stays untouched during a reverse pass.
                            If ireverse = 1 Then
                                iRvrsPgCnt = iRvrsPgCnt + 1
                            Else
                                ipagecnt = ipagecnt + 1
                            End If
                            fDocID = dvScan.GetMaxPageId()
                            ' The viewer's max page id names a per-page folder. For example, id 7
                            ' with the TIFF formats gives strScanFolderName & "7\EtmpScan0.tif".
                            fsfilename = strScanFolderName & CStr(fDocID) & "\" & strfilename
                            Call System.IO.Directory.CreateDirectory(strScanFolderName & CStr(fDocID))
                            ' icompression records 1 for CCITT4 and 0 for LZW. JPEG, BMP and PNG
                            ' leave it unchanged from earlier pages.
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, fsfilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Case 1
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, fsfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, fsfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, fsfilename)
                                Case 4
                                    oGdPictureImaging.SaveAsBMP(m_imageid, fsfilename)
                                Case 5
                                    oGdPictureImaging.SaveAsPNG(m_imageid, fsfilename)
                            End Select
                            oDr = dsscan.Tables("CHILD").NewRow()
                            oDr("DOCID") = iDocucnt
                            ' Reverse pages are given orders between the front pages, starting
                            ' from the last one. With 3 front pages, reverse pages 1, 2 and 3 get
                            ' 3.5, 2.5 and 1.5. That fits a stack fed back in reverse order. A
                            ' fourth reverse page falls to the else branch and gets 3 + 1 = 4.
                            If ireverse = 1 Then
                                oDr("PAGEID") = fDocID
                                If iRvrsPgCnt <= ipagecnt Then
                                    oDr("ORDERID") = (ipagecnt - iRvrsPgCnt) + 1.5
                                Else
                                    oDr("ORDERID") = ipagecnt + (iRvrsPgCnt - ipagecnt)
                                End If
                            Else
                                oDr("PAGEID") = fDocID
                                oDr("ORDERID") = ipagecnt
                            End If
                            oDr("FILENAME") = fsfilename
                            dsscan.Tables("CHILD").Rows.Add(oDr)
                            ' AcceptChanges commits the new row at once, so the CHILD table holds
                            ' no pending additions.
                            dsscan.Tables("CHILD").AcceptChanges()
                            '''''''Insert Pic in Viewer''''''''''''

                            Simgroup = dvScan.GetDocument(oDr("DOCID"))

                            dvScan.AddPage(Simgroup, oDr("PAGEID"), oDr("DOCID"), oDr("ORDERID"), oDr("FILENAME"))
                            OptimizeMemory()
                            TotalPagecount()
                        Else
                            If chkSkpBlnkPg.Checked = True AndAlso oGdPictureImaging.IsBlank(m_imageid, CType(spnBlnkPg.Value, Single)) = True Then
                                tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                            End If
                        End If
                        ' The image is released after saving in every case, including skipped
                        ' blank pages, so each acquired image is freed once.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                        ' Single-transfer formats close the source after each page. The state
                        ' check below then drops to the dialog instead of acquiring again.
                        If cmbFileFormat.SelectedIndex > 2 Then
                            oGdPictureImaging.TwainCloseSource()
                        End If
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do
                    End If
                    ' In the TWAIN state model, state 5 or lower means no transfer is pending. A
                    ' higher state means the source still has images, so the loop acquires again
                    ' without asking.
                    If oGdPictureImaging.TwainGetState <= 5 Then
                        oGdPictureImaging.TwainCloseSource()

                        ' The dialog gets the current reverse flag and done-scanning value. Its
                        ' flags are read in order, so done-scanning wins over reverse, which wins
                        ' over scan-more. Cancel counts as done.
                        dialog = New frmdialogscan(ireverse, blndonescanning)

                        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            If dialog.blnscanmore = True Then
                                y = 1
                            End If
                            If dialog.blnreverseside = True Then
                                y = 2
                            End If
                            If dialog.blndonescanning = True Then
                                y = 3
                            End If
                        Else
                            y = 3
                        End If

                        ' Any choice other than done reopens the source for another batch. Reverse
                        ' sets ireverse = 1 so the next pages use the reverse ordering.
                        If y <> 3 Then
                            blnresponse = True
                            If y = 2 Then
                                ireverse = 1
                            Else
                                ireverse = 0
                            End If
                            ' The source was closed above, so every capability must be set again
                            ' on the reopened session. Otherwise the next batch would use the
                            ' source's defaults.
                            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                                If chkScanUI.Checked = False Then
                                    setBrit_cont_thresh()
                                    setpapersize()
                                    setresolution()
                                    setscanmode()
                                End If
                                If chkScanUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(0)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(1)
                                End If
                                If chkDplx.Checked = True Then
                                    oGdPictureImaging.TwainEnableDuplex(1)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(0)
                                End If
                                ' Multi-transfer is chosen from the format index here, matching
                                ' the choice made before the first batch.
                                If cmbFileFormat.SelectedIndex > 2 Then
                                    oGdPictureImaging.TwainSetMultiTransfer(0)
                                Else
                                    oGdPictureImaging.TwainSetMultiTransfer(1)
                                End If
                                If blnfeeder = True Then
                                    oGdPictureImaging.TwainSelectFeeder(1)
                                    oGdPictureImaging.TwainSetAutoFeed(1)
                                    oGdPictureImaging.TwainSetAutoScan(1)
                                Else
                                    oGdPictureImaging.TwainSelectFeeder(0)
                                    oGdPictureImaging.TwainSetAutoFeed(0)
                                    oGdPictureImaging.TwainSetAutoScan(0)
                                End If
                                If blnApndFlg = True Then
                                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                                        End If
                                    End If
                                Else
                                    If cmbFileFormat.SelectedIndex = 0 Then
                                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                                    End If
                                End If
                                If chkHdIndi.Checked = True Then
                                    oGdPictureImaging.TwainSetIndicators(0)
                                Else
                                    oGdPictureImaging.TwainSetIndicators(1)
                                End If
                            Else
                                ' If reopening fails, the loop ends with the pages acquired so far
                                ' kept.
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False
                            End If
                        Else
                            blnresponse = False
                        End If
                    Else
                        blnresponse = True
                    End If
                Loop While blnresponse
                ' The gallery is refilled only after a reverse pass, whose pages were ordered
                ' between existing ones.
                If iRvrsPgCnt > 0 Then
                    dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.CurrentPosition, -1, -1)
                End If
                ' The reverse state is reset so the next call starts with front sides. ipagecnt is
                ' not reset, so front numbering continues across calls.
                ireverse = 0
                iRvrsPgCnt = 0
                ' Serialisation runs once, after all pages from every batch are in the dataset.
                SerialiseDataset()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Errors are logged and shown only when show_error is set. Pages added before the
            ' error stay in the dataset and viewer.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' These steps run on every exit path. The viewer moves to the last document, and both
            ' the source and the source manager are closed even if opening or acquisition failed.
            dvScan.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.Last)
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
            OptimizeMemory()
        End Try
    End Sub
End Class
