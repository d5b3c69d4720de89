' Runs a TWAIN batch scan through GdPicture and splits the incoming pages into documents using a
' blank-page, page-interval, barcode or ADR separator. Each document becomes a MASTER row in
' dsscan, a blank document in dvScan and a profpropbat entry, and each kept page is saved to a
' numbered temp file and added as a CHILD row and a dvScan page of the current document. When the
' scanner stops transferring, the source is closed and frmdialogscan asks whether to scan more,
' scan the reverse side or finish; scanning continues by reopening the source and reapplying the
' same settings. Form fields such as iDocucnt, ipagecnt, strDocName and ireverse carry state
' across loop passes. enable_disable_Ribbon switches the page-editing ribbon buttons on for 0 and
' off for any other value.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DVImageViewer
Imports System.Threading.Thread
Imports ProfileProperty
Imports ProfileProperty.ProfileProperty
Imports DVCommon.ModMain
Imports GdPicture
Imports DVM
Imports System.Drawing.Printing
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Batch Scan"
#Region "Scanning for batch scan"
    ''' <summary>
    ''' Creates the first document before any page arrives, then loops acquiring one image per pass;
    ''' the separator check runs before the page is saved, so a page that triggers a new document is
    ''' stored in that new document, except for a barcode page dropped through
    ''' blnSkipBarcodeSeparator.
    ''' </summary>
    Private Sub BatchScan()
        Dim blnADRSeparator As Boolean
        Dim blnBackBlank As Boolean ' back side of the current sheet is blank
        Dim blnBarcodeSeparator As Boolean
        Dim blnBlankPageSeparator As Boolean
        Dim blnFrontBlank As Boolean ' front side of the current sheet is blank
        Dim blnQRsep As Boolean
        ' Page interval for the page-interval mode, converted from strFlSepOption; only read in
        ' that mode.
        Dim ipageinStartdoc As Integer = 0
        ' Number of pages saved into the current document; reset to 0 whenever a new document
        ' starts, and every separator check requires it to be nonzero, so a separator never leaves
        ' an empty document behind.
        Dim ipagecountinScanDoc As Integer = 0
        Dim blnBlankPage As Boolean = False ' new doc should be created
        ' When True, the current page is not saved; set only after a barcode separator when
        ' blnSkipBarcodeSeparator is on, and cleared after every page.
        Dim blnInFeeder As Boolean = False
        Try
            ' Scan defined number of pages, Open scanner UI.
            If intFlSepr = 0 Then 'blank page separator
                blnBlankPageSeparator = True
                blnBarcodeSeparator = False
                blnADRSeparator = False
                blnQRsep = False
                ' The separator option is reused as the threshold passed to IsBlank when detecting
                ' separator pages.
                dblBlnkPg = strFlSepOption ' blank page value
            ElseIf intFlSepr = 2 Then 'barcode page separator
                blnBarcodeSeparator = True
                blnBlankPageSeparator = False
                blnADRSeparator = False
                blnQRsep = False
            ElseIf intFlSepr = 3 Then ' adr separator
                blnADRSeparator = True
                blnBlankPageSeparator = False
                blnBarcodeSeparator = False
                blnQRsep = False
                ' Runs once, before the scanner is opened, ahead of the per-page ADR matching.
                SetAdrtemplate()
            ElseIf intFlSepr = 1 Then 'page interval separator
                blnBlankPageSeparator = False
                blnBarcodeSeparator = False
                blnADRSeparator = False
                blnQRsep = True
                ' For example, an option of "3" makes pages 1, 4, 7 and so on begin documents.
                ipageinStartdoc = strFlSepOption
            End If

            ' If the source can't be opened, message A35 is shown and nothing is scanned or
            ' created.
            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                ' The first document is created up front so the first scanned page already has a
                ' DOCID and a gallery group to join.
                If Not blncustomname Then
                    strDocName = setdefaultFileName()
                Else
                    strDocName = setFileName()
                End If
                ' Passed to frmdialogscan when a batch pauses; set back to 0 once scanning ends.
                ireverse = 1
                ' iDocucnt is both DOCID and ORDERID of the new MASTER row, and the key of the
                ' matching profile entry.
                iDocucnt = iDocucnt + 1
                Dim dr As DataRow = dsscan.Tables("MASTER").NewRow
                dr.Item("DOCID") = iDocucnt
                dr.Item("DOCNAME") = strDocName
                dr.Item("ORDERID") = iDocucnt
                dsscan.Tables("MASTER").Rows.Add(dr)
                ' nodegroup is the gallery group that AddPage fills; it is replaced each time a
                ' separator starts a document.
                Dim nodegroup As DevExpress.XtraBars.Ribbon.GalleryItemGroup = _
                dvScan.CreateBlankDocument(dr.Item("DOCID"), dr.Item("DOCNAME"), dr.Item("ORDERID"))
                Dim strOCRPath As String
                ' A "DV" location uses strfolderid as the path; otherwise the node's PATH is used
                ' directly.
                If trvBatLocation.FocusedNode.Item("PATH") = "DV" Then
                    strOCRPath = strfolderid
                Else
                    strOCRPath = trvBatLocation.FocusedNode.Item("PATH")
                End If
                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strOCRPath, section, CStr(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.PDF, "")

                ' With the batch UI unchecked the helper methods apply the form's settings and the
                ' driver UI stays hidden; when checked, the driver UI is shown and auto-size left
                ' on.
                If Not chkBatUI.Checked Then
                    oGdPictureImaging.TwainSetAutoSize(False)
                    setBrit_cont_thresh()
                    setpapersize()
                    setresolution()
                    setscanmode()
                    oGdPictureImaging.TwainSetHideUI(True)
                Else
                    oGdPictureImaging.TwainSetAutoSize(True)
                    oGdPictureImaging.TwainSetHideUI(False)
                End If
                ' Feeder mode turns on feeder, auto-feed and auto-scan together so the feeder is
                ' emptied without a prompt per page.
                If blnfeeder Then
                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    'added to load pages automatically from feeder
                    oGdPictureImaging.TwainSetAutoScan(True)
                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)
                End If

                If chkDplx.Checked Then
                    ' set duplex
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
                End If

                If chkAutoDeskew.Checked Then
                    ' AutoDeskew
                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                End If
                If chkHdIndi.Checked Then
                    'hide indicatos
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    'show indicators
                    oGdPictureImaging.TwainSetIndicators(True)
                End If
                'Set Black and White
                If cmbBatFileFormat.SelectedIndex = 0 Then
                    ' Format 0 forces black-and-white pixels, which suits the CCITT4 compression
                    ' it is saved with later.
                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                End If
                'Added for batch scan 

                If cmbBatFileFormat.SelectedIndex = 0 OrElse cmbBatFileFormat.SelectedIndex = 1 Then
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                    oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                    strfilename = "_tmpScan{0}.tif"
                ElseIf cmbBatFileFormat.SelectedIndex = 2 Then
                    strfilename = "_tmpScan{0}.tif"
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                ElseIf cmbBatFileFormat.SelectedIndex = 3 Then
                    strfilename = "_tmpScan{0}.jpg"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf cmbBatFileFormat.SelectedIndex = 4 Then
                    strfilename = "_tmpScan{0}.bmp"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf cmbBatFileFormat.SelectedIndex = 5 Then
                    strfilename = "_tmpscan{0}.png"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                End If
                ' Each pass handles exactly one acquired image; the loop ends only when
                ' blnresponse is set to False.
                Do
                    ' acquire image(s)
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    ' imageid = 0 no image acquired
                    If m_imageid <> 0 Then
                        ' page is scanned increase the page count for the total doc
                        TotalPagecount()
                        ' Scan preferences are applied before blank and barcode checks, so those
                        ' checks see the processed image.
                        ScanPref(m_imageid)
                        ' ipagecnt is a form field not reset here; it drives duplex parity, the
                        ' page interval, the temp file name and the page ORDERID.
                        ipagecnt += 1
                        If blnBlankPageSeparator Then
                            ' blank page separator
                            If chkDplx.Checked Then
                                ' if duplex scanning
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    ' Odd ipagecnt is treated as a sheet front. Trace: page 1
                                    ' blank sets front only; page 2 blank sets back; page 3 then
                                    ' finds both set and raises blnBlankPage, so a new document
                                    ' starts with page 3.
                                    If blnFrontBlank And blnBackBlank Then
                                        ' previous sheet was blank on both sides, so new doc should be created
                                        blnBlankPage = True
                                        If ipagecnt Mod 2 <> 0 Then
                                            ' current page is the front side
                                            blnFrontBlank = True
                                            blnBackBlank = False
                                        Else
                                            blnBackBlank = True
                                        End If
                                    Else
                                        ' A blank page that doesn't complete a blank sheet only
                                        ' records which side was blank.
                                        If ipagecnt Mod 2 <> 0 Then
                                            ' current page is the front side
                                            blnFrontBlank = True
                                            blnBackBlank = False
                                        Else
                                            blnBackBlank = True
                                        End If

                                        blnBlankPage = False
                                    End If
                                Else
                                    ' A non-blank page after a fully blank sheet starts a new
                                    ' document; otherwise the blank markers are cleared.
                                    If blnFrontBlank And blnBackBlank Then
                                        blnBlankPage = True
                                    Else
                                        blnFrontBlank = False
                                        blnBackBlank = False
                                        blnBlankPage = False
                                    End If
                                End If
                            Else
                                ' if scanning in single mode
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    blnBlankPage = True
                                End If
                            End If
                            ' if ever conter is greater that it means page is scanned hence add to arraylist
                            If ipagecountinScanDoc Then
                                If blnBlankPage Then
                                    If Not blncustomname Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt = iDocucnt + 1
                                    dr = dsscan.Tables("MASTER").NewRow
                                    dr.Item("DOCID") = iDocucnt
                                    dr.Item("DOCNAME") = strDocName
                                    dr.Item("ORDERID") = iDocucnt
                                    dsscan.Tables("MASTER").Rows.Add(dr)
                                    nodegroup = dvScan.CreateBlankDocument(dr.Item("DOCID"), dr.Item("DOCNAME"), dr.Item("ORDERID"))
                                    If trvBatLocation.FocusedNode.Item("PATH") = "DV" Then
                                        strOCRPath = strfolderid
                                    Else
                                        strOCRPath = trvBatLocation.FocusedNode.Item("PATH")
                                    End If
                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strOCRPath, section, CStr(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.PDF, "")
                                    blnFrontBlank = False
                                    blnBackBlank = False
                                    blnBlankPage = False
                                    ' Clearing the flags and count means the next split needs a
                                    ' fresh separator.
                                    ipagecountinScanDoc = 0
                                End If
                            End If
                        ElseIf blnQRsep Then ' page interval separator
                            ' If interval is over then close the current doc and create new doc
                            'create new doc on interval
                            If (ipagecnt - 1) Mod ipageinStartdoc = 0 Then
                                If ipagecountinScanDoc <> 0 Then
                                    ipagecountinScanDoc = 0
                                    If Not blncustomname Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt = iDocucnt + 1
                                    dr = dsscan.Tables("MASTER").NewRow
                                    dr.Item("DOCID") = iDocucnt
                                    dr.Item("DOCNAME") = strDocName
                                    dr.Item("ORDERID") = iDocucnt
                                    dsscan.Tables("MASTER").Rows.Add(dr)
                                    nodegroup = dvScan.CreateBlankDocument(dr.Item("DOCID"), dr.Item("DOCNAME"), dr.Item("ORDERID"))
                                    If trvBatLocation.FocusedNode.Item("PATH") = "DV" Then
                                        strOCRPath = strfolderid
                                    Else
                                        strOCRPath = trvBatLocation.FocusedNode.Item("PATH")
                                    End If
                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strOCRPath, section, CStr(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.PDF, "")
                                End If
                            End If
                        ElseIf blnBarcodeSeparator Then
                            ' Barcode page Separator
                            If ipagecountinScanDoc Then
                                ' if ever counter is greater that it means page is scanned hence use getbarcode for this next page
                                oGdPictureImaging.SetROI(0, 0, oGdPictureImaging.GetWidth(m_imageid), oGdPictureImaging.GetHeight(m_imageid))
                                ' The region of interest covers the whole image, so barcodes
                                ' anywhere on the page are read.
                                oGdPictureImaging.Barcode1DReaderDoScan(m_imageid)
                                ' Barcode results are only read, and the reader only cleared, when
                                ' the scan reports OK.
                                If oGdPictureImaging.GetStat = GdPictureStatus.OK Then ' if GdPictureStatus is 0 i.e OK
                                    Dim arrbarcode() As String
                                    Dim Barcodevalue As String
                                    ' Text before the first "<" is split on commas into the
                                    ' accepted barcode types; for example "A,B<C" accepts A and B.
                                    If strFlSepOption.Contains("<") Then
                                        Barcodevalue = strFlSepOption.Split("<")(0)
                                    Else
                                        Barcodevalue = strFlSepOption
                                    End If
                                    arrbarcode = Barcodevalue.Split(",")
                                    ' Barcode indexes run from 1 to the count reported for this
                                    ' page.
                                    Dim cnt As Integer = oGdPictureImaging.Barcode1DReaderGetBarcodeCount
                                    If cnt > 0 Then
                                        For j As Integer = 1 To cnt
                                            ' The first barcode of an accepted type starts one
                                            ' document and leaves the loop, so several matches on
                                            ' a page still give a single split.
                                            If arrbarcode.Contains(oGdPictureImaging.Barcode1DReaderGetBarcodeType(j)) Then
                                                ' add code to create doc
                                                ipagecountinScanDoc = 0
                                                If Not blncustomname Then
                                                    strDocName = setdefaultFileName()
                                                Else
                                                    strDocName = setFileName()
                                                End If
                                                iDocucnt = iDocucnt + 1
                                                dr = dsscan.Tables("MASTER").NewRow
                                                dr.Item("DOCID") = iDocucnt
                                                dr.Item("DOCNAME") = strDocName
                                                dr.Item("ORDERID") = iDocucnt
                                                dsscan.Tables("MASTER").Rows.Add(dr)
                                                nodegroup = dvScan.CreateBlankDocument(dr.Item("DOCID"), dr.Item("DOCNAME"), dr.Item("ORDERID"))
                                                ' With skipping enabled, the barcode page itself is
                                                ' marked so it is not saved into the new document.
                                                If blnSkipBarcodeSeparator Then
                                                    blnInFeeder = True
                                                Else
                                                    blnInFeeder = False
                                                End If
                                                If trvBatLocation.FocusedNode.Item("PATH") = "DV" Then
                                                    strOCRPath = strfolderid
                                                Else
                                                    strOCRPath = trvBatLocation.FocusedNode.Item("PATH")
                                                End If
                                                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strOCRPath, section, CStr(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.PDF, "")
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' Clears this page's barcode results so they do not carry into
                                    ' the next page.
                                    oGdPictureImaging.Barcode1DReaderClear()
                                End If

                            End If
                        ElseIf blnADRSeparator Then
                            ' ADR Page Separator
                            If ipagecountinScanDoc Then
                                ' if ever conter is greater that it means page is scanned hence use ADRGetCloserTemplateForGdPictureImage to get matching template for current page
                                Dim iADRTmpl As Integer
                                ' The new document begins only when the closest template is in
                                ' arrAdrTmplt and its confidence is at least ADRPercent; the
                                ' matching page is kept as its first page.
                                iADRTmpl = oGdPictureImaging.ADRGetCloserTemplateForGdPictureImage(m_imageid)
                                If arrAdrTmplt.Contains(iADRTmpl) AndAlso oGdPictureImaging.ADRGetLastConfidence() >= ADRPercent Then
                                    ' if page is matching with template in array then create new doc and counter is reset
                                    ipagecountinScanDoc = 0
                                    If Not blncustomname Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt = iDocucnt + 1
                                    dr = dsscan.Tables("MASTER").NewRow
                                    dr.Item("DOCID") = iDocucnt
                                    dr.Item("DOCNAME") = strDocName
                                    dr.Item("ORDERID") = iDocucnt
                                    dsscan.Tables("MASTER").Rows.Add(dr)
                                    nodegroup = dvScan.CreateBlankDocument(dr.Item("DOCID"), dr.Item("DOCNAME"), dr.Item("ORDERID"))
                                    If trvBatLocation.FocusedNode.Item("PATH") = "DV" Then
                                        strOCRPath = strfolderid
                                    Else
                                        strOCRPath = trvBatLocation.FocusedNode.Item("PATH")
                                    End If
                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strOCRPath, section, CStr(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.PDF, "")
                                End If
                            End If
                        End If

                        'chk for skip blank page
                        'Condition added so that blank pages are not added to child table 
                        If Not chkSkpBlnkPg.Checked OrElse (chkSkpBlnkPg.Checked AndAlso Not oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value)) Then
                            ' Reached when blank skipping is off or the page isn't blank at the
                            ' spnBlnkPg threshold; a skipped barcode separator still lands here
                            ' but is held back by blnInFeeder.
                            If Not blnInFeeder Then
                                Dim strTempScanFileName As String
                                strTempScanFileName = String.Format(strfilename, ipagecnt)
                                ' Counted before saving, so the separator checks on later pages
                                ' know the document is not empty.
                                ipagecountinScanDoc += 1
                                If cmbBatFileFormat.SelectedIndex = 0 Then
                                    ' icompression records CCITT4 as 1 and LZW as 0; JPEG, BMP and
                                    ' PNG leave it unchanged.
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strTempScanFileName, TiffCompression.CompressionCCITT4)
                                    icompression = 1
                                ElseIf cmbBatFileFormat.SelectedIndex = 1 Then
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strTempScanFileName, TiffCompression.CompressionLZW)
                                    icompression = 0
                                ElseIf cmbBatFileFormat.SelectedIndex = 2 Then
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName & strTempScanFileName, TiffCompression.CompressionLZW)
                                    icompression = 0
                                ElseIf cmbBatFileFormat.SelectedIndex = 3 Then
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName & strTempScanFileName)
                                ElseIf cmbBatFileFormat.SelectedIndex = 4 Then
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName & strTempScanFileName)
                                ElseIf cmbBatFileFormat.SelectedIndex = 5 Then
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName & strTempScanFileName)
                                End If
                                ' Code to add the child table
                                dr = dsscan.Tables("CHILD").NewRow
                                ' PAGEID comes from dvScan, while ORDERID is the running batch
                                ' page number, not a position within the document.
                                dr.Item("PAGEID") = dvScan.GetMaxPageId()
                                dr.Item("DOCID") = iDocucnt
                                dr.Item("ORDERID") = ipagecnt
                                dr.Item("FILENAME") = strScanFolderName & strTempScanFileName
                                dsscan.Tables("CHILD").Rows.Add(dr)
                                ' Adds the page to nodegroup, the gallery group of the current
                                ' document.
                                dvScan.AddPage(nodegroup, dr.Item("PAGEID"), dr.Item("DOCID"), dr.Item("ORDERID"), dr.Item("FILENAME"))
                                dvScan.SetTopRowIndex(-1)
                                ' Called after every saved page while the batch is still running.
                                OptimizeMemory()
                            End If
                        Else
                            ' A skipped blank page is not stored; the blank-page bar item is made
                            ' visible and left visible.
                            If chkSkpBlnkPg.Checked AndAlso oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) Then
                                tbstBlbkPg.Visibility = BarItemVisibility.Always
                            End If


                        End If
                        ' Cleared every pass so only the single separator page is held back.
                        blnInFeeder = False

                        ' Each acquired image is released whether it was saved or skipped.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                    Else
                        ' An acquire returning 0 ends the whole batch with message A35.
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                        Exit Do
                    End If

                    ' At or below the source-enabled TWAIN state no transfer is pending, so the
                    ' batch pauses and asks the user; otherwise the loop acquires the next page
                    ' directly.
                    If oGdPictureImaging.TwainGetState <= TwainStatus.TWAIN_SOURCE_ENABLED Then
                        oGdPictureImaging.TwainCloseSource()

                        'page count message
                        TotalPagecount()
                        Dim objfrmDialogScan As frmdialogscan
                        Dim choice As Integer
                        ' The dialog receives ireverse and blndonescanning to set up its choices.
                        objfrmDialogScan = New frmdialogscan(ireverse, blndonescanning)
                        ' Later checks win when several flags are set: done beats reverse, reverse
                        ' beats more; cancelling means done, and OK with no flag leaves 0, which
                        ' continues like scan more.
                        If objfrmDialogScan.ShowDialog() = DialogResult.OK Then
                            If objfrmDialogScan.blnscanmore Then
                                choice = 1
                            End If
                            If objfrmDialogScan.blnreverseside Then
                                choice = 2
                            End If
                            If objfrmDialogScan.blndonescanning Then
                                choice = 3
                            End If
                        Else
                            choice = 3
                        End If
                        objfrmDialogScan.Dispose()

                        ' Any choice other than done reopens the source so the same documents keep
                        ' receiving pages.
                        If choice <> 3 Then
                            blnresponse = True
                            ' The reverse-side choice sets ireverse to 1 before the source is
                            ' reopened.
                            If choice = 2 Then
                                ireverse = 1
                            End If
                            ' open scanner again
                            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                                ' setscanning preferences Here
                                If Not chkBatUI.Checked Then
                                    ' The source was closed above, so the same capabilities set at
                                    ' the start are applied again to the reopened source.
                                    oGdPictureImaging.TwainSetAutoSize(False)
                                    setBrit_cont_thresh()
                                    setpapersize()
                                    setresolution()
                                    setscanmode()
                                Else
                                    oGdPictureImaging.TwainSetAutoSize(True)
                                End If
                                If chkBatUI.Checked Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If
                                If blnfeeder Then
                                    ' check feeder
                                    oGdPictureImaging.TwainSelectFeeder(True)
                                    oGdPictureImaging.TwainSetAutoFeed(True)
                                    oGdPictureImaging.TwainSetAutoScan(True)
                                Else
                                    oGdPictureImaging.TwainSelectFeeder(False)
                                    oGdPictureImaging.TwainSetAutoFeed(False)
                                    oGdPictureImaging.TwainSetAutoScan(False)
                                End If

                                If chkDplx.Checked Then
                                    ' set duplex
                                    oGdPictureImaging.TwainEnableDuplex(True)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(False)
                                End If

                                If chkAutoDeskew.Checked Then
                                    ' AutoDeskew
                                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                                Else
                                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                                End If
                                If chkHdIndi.Checked Then
                                    'hide indicatos
                                    oGdPictureImaging.TwainSetIndicators(False)
                                Else
                                    'show indicators
                                    oGdPictureImaging.TwainSetIndicators(True)
                                End If
                                'Set Black and White
                                If cmbBatFileFormat.SelectedIndex = 0 Then
                                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                                End If
                            Else
                                ' If reopening fails, message A35 is shown and the loop ends.
                                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False
                            End If
                        Else
                            blnresponse = False
                        End If
                    Else
                        ' Transfers are still pending, so the loop acquires again without asking.
                        blnresponse = True
                    End If
                Loop Until blnresponse = False

            Else
                XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ireverse = 0
        Catch exp As Exception
            ' Any exception ends the batch; it is logged and shown only when show_error is set.
            WriteLog(exp.ToString())
            If show_error Then
                MessageBox.Show(exp.ToString())
            End If
        Finally
            ' Runs on both normal and error exits: unless the form is exiting, the page count is
            ' refreshed and the TWAIN source and source manager are closed.
            If blnExit = False Then
                TotalPagecount()
                oGdPictureImaging.TwainCloseSource()
                oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
            End If

        End Try

    End Sub

#End Region


#End Region

#Region "Copyjob"
    ''' <summary>
    ''' Pass 0 to enable the page-editing buttons and any other value to disable them.
    ''' </summary>
    Private Sub enable_disable_Ribbon(ByVal i As Int16)
        If i = 0 Then
            tbtnThumbnail.Enabled = True
            tbtnCut.Enabled = True
            tbtnCopy.Enabled = True
            ' Paste is enabled only when blnPasteEnable is set, even in enable mode.
            If blnPasteEnable Then
                tbtnPaste.Enabled = True
                poptbtnPaste.Enabled = True
            Else
                tbtnPaste.Enabled = False
                poptbtnPaste.Enabled = False
            End If
            tbtnRotateleft.Enabled = True
            tbtnRotateright.Enabled = True
            tbtnDelPg.Enabled = True
            tbtnDeletetillend.Enabled = True
            tbtnDelPg.Enabled = True
            tbtnDeleteDoc.Enabled = True
            tbtnDelblnkpg.Enabled = True
            tbtnDeleteBlnkPg.Enabled = True

            ' Split buttons are only enabled when the second scanner option is selected; otherwise
            ' they keep their current state.
            If rdgScanner.SelectedIndex = 1 Then
                tbtnSplit.Enabled = True
                poptbtnSplit.Enabled = True
                tbtnSplitPgView.Enabled = True
            End If
            tbtnDeskew.Enabled = True
            tbtnReplaceRescan.Enabled = True
            tbtnInsertRescan.Enabled = True
            tbtnReplaceSelRescan.Enabled = True
            ' Undo and reset are enabled only once scanning has started; otherwise they keep their
            ' current state.
            If blnscanstart Then
                tbtnUndo.Enabled = True
                tbtnReset.Enabled = True
            End If
            ' Merge buttons follow the scanner option in both directions.
            If rdgScanner.SelectedIndex = 1 Then
                tbtnMrgPrev.Enabled = True
                tbtnMrgNext.Enabled = True
            Else
                tbtnMrgPrev.Enabled = False
                tbtnMrgNext.Enabled = False
            End If
            tbtnScanSettings.Enabled = True
        Else
            ' Disable mode turns every listed button off regardless of paste state or scanner
            ' option.
            tbtnThumbnail.Enabled = False
            tbtnCut.Enabled = False
            tbtnCopy.Enabled = False
            tbtnPaste.Enabled = False
            poptbtnPaste.Enabled = False
            tbtnRotateleft.Enabled = False
            tbtnRotateright.Enabled = False
            tbtnDelPg.Enabled = False
            tbtnDeletetillend.Enabled = False
            tbtnDeleteDoc.Enabled = False
            tbtnDelblnkpg.Enabled = False
            If rdgScanner.SelectedIndex = 0 Then
                poptbtnSplit.Enabled = False
                tbtnSplitPgView.Enabled = False
            End If

            tbtnSplitPgView.Enabled = False
            tbtnDeleteBlnkPg.Enabled = False
            tbtnSplit.Enabled = False
            poptbtnSplit.Enabled = False
            tbtnReplaceRescan.Enabled = False
            tbtnDeskew.Enabled = False
            tbtnInsertRescan.Enabled = False
            tbtnReplaceSelRescan.Enabled = False
            tbtnUndo.Enabled = False
            tbtnReset.Enabled = False
            tbtnMrgPrev.Enabled = False
            tbtnMrgNext.Enabled = False
            tbtnScanSettings.Enabled = False
        End If
    End Sub

#End Region

End Class
