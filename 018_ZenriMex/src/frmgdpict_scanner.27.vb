' Runs a TWAIN batch scan into the form's scan dataset, splits the incoming pages into documents,
' and handles a few related form events. BatchScan_scanmore opens the chosen scanner through the
' GdPicture imaging object and acquires pages one at a time. For each page it decides whether a
' new document starts (blank sheet, page count, barcode type or ADR template match), saves kept
' pages to their own numbered folders, and records them in the MASTER and CHILD tables and in the
' dvScan view. Form fields such as iDocucnt, ipagecnt, pkChangeid and strfilename carry state
' between that routine, the blank-page delete handler and later scans, and both call
' SerialiseDataset after changing data. The other handlers copy zone-OCR text into a TEXT profile
' property, remember which profile control has focus, and reset the lookup dataset when the
' profile changes.
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Drawing.Drawing2D
Imports System.Security.AccessControl
Imports System.Drawing.Printing
Imports GdPicture
Imports DevExpress.XtraBars.Ribbon
Imports DVCommon.ModMain

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Runs one scan session, which may span several feeder loads. It always starts with a new
    ''' document, then keeps acquiring until one of three things happens: the scanner reports no
    ''' pending transfer and the user chooses done in frmdialogscan, an acquisition fails, or
    ''' reopening the source fails. The separator mode is fixed from intFlSepr at the start and
    ''' applies to every page of the session.
    ''' </summary>
    Private Sub BatchScan_scanmore()

        ' At most one of blnBlnkpgSepr, blnBarSepar, blnAdr and blnPgCntSepr is set below, for
        ' intFlSepr values 0 to 3. For any other value all stay False and every page goes into the
        ' first document. blnDuplexScan and blnDuplexPgdeleted track blank front and back sides of
        ' one duplex sheet.
        Dim blnDuplexPgdeleted, blnDuplexScan, blnAdr, blnBlnkpgSepr, blnBarSepar, blnPgCntSepr, blnNewDoc As Boolean
        Dim blnSkipSeprPage As Boolean
        ' Despite its name, iBlankPage counts pages saved into the current document. Every
        ' separator mode only splits when it is nonzero. The page-count, barcode and ADR modes
        ' reset it to 0 on a split, so a separator on a document's first page does not open
        ' another document; blank-page mode never resets it.
        Dim iBlankPage, iCount, iToSkipSepBar As Integer
        Dim strfolderpath1, strfolderPath, strPagePath As String
        blnDuplexPgdeleted = False
        blnDuplexScan = False
        iBlankPage = 0
        iToSkipSepBar = 0
        blnSkipSeprPage = False
        Dim newrow As DataRow
        Dim dgitem As DevExpress.XtraBars.Ribbon.GalleryItemGroup
        Try
            If tbtnPageView.Checked = True Then
                tbtnThumbnail.Checked = True
                tbtnPageView.Checked = False
            End If

            ' Mode 0 (blank page): strFlSepOption is converted implicitly to the threshold
            ' dblBlnkPg that IsBlank uses for splitting.
            If intFlSepr = 0 Then
                blnBlnkpgSepr = True
                blnBarSepar = False
                blnAdr = False
                blnPgCntSepr = False
                dblBlnkPg = strFlSepOption
            ElseIf intFlSepr = 2 Then
                blnBarSepar = True
                blnBlnkpgSepr = False
                blnAdr = False
                blnPgCntSepr = False
            ElseIf intFlSepr = 3 Then
                blnAdr = True
                blnBarSepar = False
                blnBlnkpgSepr = False
                blnPgCntSepr = False
                ' Mode 3 calls SetAdrtemplate before any page is acquired, so the closest-template
                ' checks below have templates to compare against.
                SetAdrtemplate()
            ElseIf intFlSepr = 1 Then
                blnBlnkpgSepr = False
                blnBarSepar = False
                blnAdr = False
                blnPgCntSepr = True
                ' Mode 1: strFlSepOption is converted to the number of pages per document. It must
                ' be a positive whole number, because zero makes the Mod test below throw
                ' DivideByZeroException, which lands in the Catch.
                iToSkipSepBar = strFlSepOption
            End If

            ' ireverse stays 1 for the whole session and is passed to frmdialogscan; it returns to
            ' 0 after the loop.
            ireverse = 1
            iCount = 0

            ' When MASTER has no rows, the batch profile's FILEDETAILS and PROPERTIES rows are
            ' cleared before the first document's details are added.
            If Me.dsscan.Tables("MASTER").Rows.Count = 0 Then

                profpropbat.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                profpropbat.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()

            End If

            ' blncustomname picks between the default name and setFileName; the same choice is
            ' repeated for every new document below.
            If blncustomname = False Then
                strDocName = setdefaultFileName()
            Else
                strDocName = setFileName()
            End If

            ' iDocucnt is a form-level counter, so DOCID and ORDERID keep rising across sessions.
            ' For example, if iDocucnt is 2, this document gets DOCID 3 and ORDERID 3.
            iDocucnt = iDocucnt + 1
            newrow = Me.dsscan.Tables("MASTER").NewRow()
            newrow("DOCID") = iDocucnt
            newrow("DOCNAME") = strDocName
            newrow("ORDERID") = iDocucnt
            Me.dsscan.Tables("MASTER").Rows.Add(newrow)

            ' dgitem is the gallery group that later AddPage calls fill. Reassigning it on each
            ' split is what sends the following pages into the new document.
            dgitem = dvScan.CreateBlankDocument(CType((newrow("DOCID")), Integer), CType((newrow("DOCNAME")), String), CType((newrow("ORDERID")), Double))

            ' A focused location node whose PATH is "DV" is replaced by strfolderid; any other
            ' node's PATH text is used as is.
            If trvBatLocation.FocusedNode("PATH") = "DV" Then
                strfolderpath1 = strfolderid
            Else
                strfolderpath1 = trvBatLocation.FocusedNode("PATH")
            End If

            ' Registers the new document's file details with the batch profile under the same
            ' number used for DOCID.
            profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strfolderpath1, section, txtBatDesc.EditValue, "", 2, "")

            ' The first document row above is added before the source is opened, so it stays in
            ' MASTER even when opening fails and the A35 message is shown.
            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then

                ' With the driver UI hidden, the form's brightness/contrast/threshold, paper size,
                ' resolution and scan mode are applied through the set helpers. With the UI shown,
                ' the driver's auto size is used and those helpers are skipped.
                If chkBatUI.Checked = False Then
                    oGdPictureImaging.TwainSetAutoSize(False)
                    setBrit_cont_thresh()
                    setpapersize()
                    setresolution()
                    setscanmode()
                Else
                    oGdPictureImaging.TwainSetAutoSize(True)
                End If

                If chkBatUI.Checked = True Then
                    oGdPictureImaging.TwainSetHideUI(False)
                Else
                    oGdPictureImaging.TwainSetHideUI(True)
                End If

                ' blnfeeder switches feeder selection, auto-feed and auto-scan together.
                If blnfeeder = True Then
                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True)
                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False)
                End If

                If chkDplx.Checked = True Then
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
                End If

                If chkAutoDeskew.Checked = True Then
                    oGdPictureImaging.TwainSetAutomaticDeskew(True)
                Else
                    oGdPictureImaging.TwainSetAutomaticDeskew(False)
                End If

                ' Checking chkHdIndi hides the driver's progress indicators.
                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If

                ' Format index 0 is saved below as CCITT4 TIFF, a bitonal compression, so
                ' black-and-white pixels are requested from the scanner.
                If cmbBatFileFormat.SelectedIndex = 0 Then
                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                End If


                ' The format index maps as follows: 0 and 1 are TIFF with multi-page TIFF writing
                ' opened, 2 is TIFF, 3 JPEG, 4 BMP and 5 PNG. Indexes 0 to 2 turn multi-transfer
                ' on and 3 to 5 turn it off. Every page uses this one file name inside its own
                ' folder.
                If cmbBatFileFormat.SelectedIndex = 0 Or cmbBatFileFormat.SelectedIndex = 1 Then
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                    oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                    strfilename = "EtmpScan0.tif"
                ElseIf cmbBatFileFormat.SelectedIndex = 2 Then
                    strfilename = "EtmpScan0.tif"
                    oGdPictureImaging.TwainSetMultiTransfer(True)
                ElseIf cmbBatFileFormat.SelectedIndex = 3 Then
                    strfilename = "EtmpScan0.jpg"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf cmbBatFileFormat.SelectedIndex = 4 Then
                    strfilename = "EtmpScan0.bmp"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                ElseIf cmbBatFileFormat.SelectedIndex = 5 Then
                    strfilename = "Etmpscan0.png"
                    oGdPictureImaging.TwainSetMultiTransfer(False)
                End If
                ' pkChangeid rises once per session here, and at most once per click in the
                ' blank-page delete handler.
                pkChangeid = pkChangeid + 1
                ' Each pass handles one acquired page; the loop ends only when blnresponse is
                ' False.
                Do

                    ' A zero image id means the acquisition failed or was cancelled; the Else
                    ' branch shows A35 and leaves the loop.
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle())
                    If m_imageid <> 0 Then
                        TotalPagecount()
                        ScanPref(m_imageid)

                        ' iCount counts every acquired page in the session, including blank pages
                        ' skipped later, so folder numbers and page-count splits follow pages
                        ' acquired rather than pages kept.
                        iCount = iCount + 1
                        If blnBlnkpgSepr = True Then
                            ' Duplex blank separation needs a whole blank sheet. A blank odd
                            ' (front) page sets blnDuplexScan, a blank even (back) page after it
                            ' sets blnDuplexPgdeleted, and the next page sees both flags and sets
                            ' blnNewDoc. Example: pages 1 and 2 blank and page 3 with content, so
                            ' page 3 starts the new document. A blank back after a non-blank front
                            ' only sets blnDuplexPgdeleted and is cleared by the next non-blank
                            ' page.
                            If chkDplx.Checked = True Then
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    If blnDuplexScan = True And blnDuplexPgdeleted = True Then
                                        blnNewDoc = True

                                        If iCount Mod 2 <> 0 Then
                                            blnDuplexScan = True
                                            blnDuplexPgdeleted = False
                                        Else
                                            blnDuplexPgdeleted = True
                                        End If
                                    Else
                                        If iCount Mod 2 <> 0 Then
                                            blnDuplexScan = True
                                            blnDuplexPgdeleted = False
                                        Else
                                            blnDuplexPgdeleted = True
                                        End If

                                        blnNewDoc = False
                                    End If

                                Else
                                    If blnDuplexScan = True And blnDuplexPgdeleted = True Then
                                        blnNewDoc = True
                                    Else
                                        blnDuplexScan = False
                                        blnDuplexPgdeleted = False
                                        blnNewDoc = False
                                    End If
                                End If
                            Else
                                ' Simplex: any blank page sets blnNewDoc. It is only cleared after
                                ' a document is created, so a blank page seen while iBlankPage is
                                ' still 0 causes a split at the next page instead.
                                If oGdPictureImaging.IsBlank(m_imageid, dblBlnkPg) Then
                                    blnNewDoc = True
                                End If

                            End If

                            ' The split happens before the page is saved, so the page that
                            ' triggered it becomes the first page of the new document, unless
                            ' blank pages are being skipped.
                            If iBlankPage <> 0 Then
                                If blnNewDoc = True Then
                                    If blncustomname = False Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If
                                    iDocucnt = iDocucnt + 1
                                    newrow = Me.dsscan.Tables("MASTER").NewRow()
                                    newrow("DOCID") = iDocucnt
                                    newrow("DOCNAME") = strDocName
                                    newrow("ORDERID") = iDocucnt
                                    Me.dsscan.Tables("MASTER").Rows.Add(newrow)

                                    dgitem = dvScan.CreateBlankDocument(CType((newrow("DOCID")), Integer), CType((newrow("DOCNAME")), String), CType((newrow("ORDERID")), Double))

                                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                                        strfolderPath = strfolderid
                                    Else
                                        strfolderPath = trvBatLocation.FocusedNode("PATH")
                                    End If


                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strfolderPath, section, txtBatDesc.EditValue, "", 2, "")
                                    ' Clearing the duplex flags here makes blank-sheet detection
                                    ' start fresh with the next page.
                                    blnDuplexPgdeleted = False
                                    blnDuplexScan = False
                                    blnNewDoc = False
                                End If

                            End If
                        ElseIf blnPgCntSepr = True Then
                            ' Splits when iCount - 1 is a multiple of the count. With a count of
                            ' 3, pages 4, 7, 10 and so on start new documents. Page 1 also
                            ' matches, but iBlankPage is still 0 there, so it stays in the
                            ' session's first document. iCount carries on across feeder reloads,
                            ' so the rhythm continues after scan more.
                            If ((iCount - 1) Mod iToSkipSepBar = 0) Then
                                If iBlankPage <> 0 Then
                                    iBlankPage = 0

                                    If blncustomname = False Then
                                        strDocName = setdefaultFileName()
                                    Else
                                        strDocName = setFileName()
                                    End If

                                    iDocucnt = iDocucnt + 1

                                    newrow = Me.dsscan.Tables("MASTER").NewRow()
                                    newrow("DOCID") = iDocucnt
                                    newrow("DOCNAME") = strDocName
                                    newrow("ORDERID") = iDocucnt
                                    Me.dsscan.Tables("MASTER").Rows.Add(newrow)

                                    dgitem = dvScan.CreateBlankDocument(CType((newrow("DOCID")), Integer), CType((newrow("DOCNAME")), String), CType((newrow("ORDERID")), Double))

                                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                                        strfolderPath = strfolderid
                                    Else
                                        strfolderPath = trvBatLocation.FocusedNode("PATH")
                                    End If

                                    profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strfolderPath, section, txtBatDesc.EditValue, "", 2, "")

                                End If
                            End If

                        ElseIf blnBarSepar = True Then
                            If iBlankPage <> 0 Then
                                ' The region of interest is set to the whole image so the 1D
                                ' barcode reader searches the full page.
                                oGdPictureImaging.SetROI(0, 0, oGdPictureImaging.GetWidth(m_imageid), oGdPictureImaging.GetHeight(m_imageid))

                                If oGdPictureImaging.Barcode1DReaderDoScan(m_imageid) = GdPictureStatus.OK Then
                                    Dim arrSepr As String()
                                    Dim strSepr As String
                                    Dim i, iCounter As Integer
                                    ' strFlSepOption holds a comma-separated list of barcode
                                    ' types, optionally followed by "<" and more text. Only the
                                    ' part before the first "<" is used; for example "a,b<c" gives
                                    ' the types "a" and "b".
                                    If strFlSepOption.Contains("<") = True Then
                                        strSepr = strFlSepOption.Split("<")(0)
                                    Else
                                        strSepr = strFlSepOption
                                    End If

                                    arrSepr = strSepr.Split(",")
                                    iCounter = oGdPictureImaging.Barcode1DReaderGetBarcodeCount()

                                    If iCounter > 0 Then
                                        ' Barcode indexes run from 1 to the count. The first
                                        ' barcode whose type is in the list starts a new document,
                                        ' and Exit For stops further checks, so one page opens at
                                        ' most one document.
                                        For i = 1 To iCounter
                                            If arrSepr.Contains(oGdPictureImaging.Barcode1DReaderGetBarcodeType(i)) Then
                                                iBlankPage = 0

                                                If blncustomname = False Then
                                                    strDocName = setdefaultFileName()
                                                Else
                                                    strDocName = setFileName()
                                                End If

                                                iDocucnt = iDocucnt + 1

                                                newrow = Me.dsscan.Tables("MASTER").NewRow()
                                                newrow("DOCID") = iDocucnt
                                                newrow("DOCNAME") = strDocName
                                                newrow("ORDERID") = iDocucnt
                                                Me.dsscan.Tables("MASTER").Rows.Add(newrow)

                                                dgitem = dvScan.CreateBlankDocument(CType((newrow("DOCID")), Integer), CType((newrow("DOCNAME")), String), CType((newrow("ORDERID")), Double))

                                                ' When blnSkipBarcodeSeparator is set,
                                                ' blnSkipSeprPage keeps this separator page out of
                                                ' the save steps below; it is cleared again once the
                                                ' page is done.
                                                If blnSkipBarcodeSeparator = True Then
                                                    blnSkipSeprPage = True
                                                Else
                                                    blnSkipSeprPage = False
                                                End If


                                                If trvBatLocation.FocusedNode("PATH") = "DV" Then
                                                    strfolderPath = strfolderid
                                                Else
                                                    strfolderPath = trvBatLocation.FocusedNode("PATH")
                                                End If

                                                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strfolderPath, section, txtBatDesc.EditValue, "", 2, "")

                                                Exit For
                                            End If
                                        Next

                                    End If
                                    ' Clears the reader's results after every successful scan so
                                    ' they are not read again for the next page.
                                    oGdPictureImaging.Barcode1DReaderClear()

                                End If
                            End If

                        ElseIf blnAdr = True Then
                            ' ADR mode compares the page with the loaded templates. A new document
                            ' starts only when the closest template is listed in arrAdrTmplt and
                            ' the last confidence reaches ADRPercent; the matching page is then
                            ' saved as the new document's first page.
                            If iBlankPage <> 0 Then
                                Dim icountmin As Integer = oGdPictureImaging.ADRGetCloserTemplateForGdPictureImage(m_imageid)
                                If arrAdrTmplt.Contains(icountmin) = True Then

                                    If oGdPictureImaging.ADRGetLastConfidence >= ADRPercent Then
                                        If blncustomname = False Then
                                            strDocName = setdefaultFileName()
                                        Else
                                            strDocName = setFileName()
                                        End If
                                        iDocucnt = iDocucnt + 1
                                        iBlankPage = 0

                                        newrow = Me.dsscan.Tables("MASTER").NewRow()
                                        newrow("DOCID") = iDocucnt
                                        newrow("DOCNAME") = strDocName
                                        newrow("ORDERID") = iDocucnt
                                        Me.dsscan.Tables("MASTER").Rows.Add(newrow)

                                        dgitem = dvScan.CreateBlankDocument(CType((newrow("DOCID")), Integer), CType((newrow("DOCNAME")), String), CType((newrow("ORDERID")), Double))


                                        If trvBatLocation.FocusedNode("PATH") = "DV" Then
                                            strfolderPath = strfolderid
                                        Else
                                            strfolderPath = trvBatLocation.FocusedNode("PATH")
                                        End If

                                        profpropbat.setFiledetailsprofiledata(iDocucnt.ToString(), strDocName, strfolderPath, section, txtBatDesc.EditValue, "", 2, "")


                                    End If

                                End If
                            End If
                        End If

                        ' With chkSkpBlnkPg checked, pages that IsBlank judges blank at the
                        ' spnBlnkPg threshold are not saved; they only make the tbstBlbkPg item
                        ' visible. This threshold is separate from dblBlnkPg, which drives
                        ' blank-page splitting.
                        If (chkSkpBlnkPg.Checked = True) Then
                            If (chkSkpBlnkPg.Checked = True) AndAlso (oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = False) Then

                                If blnSkipSeprPage = False Then

                                    ' Arithmetic binds tighter than &, so ipagecnt + iCount is
                                    ' summed before concatenation. With ipagecnt 10 and iCount 3,
                                    ' a TIFF page goes to strScanFolderName & "13\EtmpScan0.tif".
                                    strPagePath = strScanFolderName & ipagecnt + iCount & "\" & strfilename

                                    ' Each saved page raises the count that the separators test
                                    ' before splitting.
                                    iBlankPage = iBlankPage + 1

                                    ' The page folder must exist before the Save call writes into
                                    ' it; CreateDirectory also succeeds when the folder is already
                                    ' there.
                                    IO.Directory.CreateDirectory(strScanFolderName & ipagecnt + iCount)
                                    ' icompression records the TIFF compression of the last page
                                    ' saved: 1 for CCITT4 and 0 for LZW. JPEG, BMP and PNG leave
                                    ' it unchanged.
                                    Select Case cmbBatFileFormat.SelectedIndex
                                        Case 0
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strPagePath, TiffCompression.TiffCompressionCCITT4)
                                            icompression = 1
                                        Case 1
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strPagePath, TiffCompression.TiffCompressionLZW)
                                            icompression = 0
                                        Case 2
                                            oGdPictureImaging.SaveAsTIFF(m_imageid, strPagePath, TiffCompression.TiffCompressionLZW)
                                            icompression = 0
                                        Case 3
                                            oGdPictureImaging.SaveAsJPEG(m_imageid, strPagePath)
                                        Case 4
                                            oGdPictureImaging.SaveAsBMP(m_imageid, strPagePath)
                                        Case 5
                                            oGdPictureImaging.SaveAsPNG(m_imageid, strPagePath)
                                    End Select

                                    newrow = Me.dsscan.Tables("CHILD").NewRow()
                                    ' ORDERID is one above the largest PAGEID now in CHILD, while
                                    ' PAGEID itself comes from dvScan.GetMaxPageId. Both are read
                                    ' before the new row is added.
                                    Dim iPKPAGEORDERID = Me.dsscan.Tables("CHILD").AsEnumerable().Select(Function(row) row.Field(Of Object)("PAGEID")).Max
                                    iPKPAGEORDERID = iPKPAGEORDERID + 1
                                    newrow("PAGEID") = dvScan.GetMaxPageId()
                                    newrow("DOCID") = iDocucnt
                                    newrow("ORDERID") = iPKPAGEORDERID
                                    newrow("FILENAME") = strPagePath
                                    Me.dsscan.Tables("CHILD").Rows.Add(newrow)

                                    ' Adds the thumbnail to the current group dgitem with the same
                                    ' values stored in CHILD, keeping the view and the dataset in
                                    ' step.
                                    dvScan.AddPage(dgitem, CType((newrow("PAGEID")), Integer), CType((newrow("DOCID")), Integer), CType((newrow("ORDERID")), Double), CType((newrow("FILENAME")), String))
                                    dvScan.SetTopRowIndex(-1)
                                    OptimizeMemory()
                                End If
                            ElseIf (chkSkpBlnkPg.Checked = True) AndAlso (oGdPictureImaging.IsBlank(m_imageid, spnBlnkPg.Value) = True) Then
                                tbstBlbkPg.Visibility = BarItemVisibility.Always
                            End If
                        Else

                            ' Same save path as above, used when blank pages are kept; only a
                            ' skipped barcode separator page is left out.
                            If blnSkipSeprPage = False Then

                                strPagePath = strScanFolderName & ipagecnt + iCount & "\" & strfilename

                                iBlankPage = iBlankPage + 1

                                IO.Directory.CreateDirectory(strScanFolderName & ipagecnt + iCount)
                                Select Case cmbBatFileFormat.SelectedIndex
                                    Case 0
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strPagePath, TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1
                                    Case 1
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strPagePath, TiffCompression.TiffCompressionLZW)
                                        icompression = 0
                                    Case 2
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strPagePath, TiffCompression.TiffCompressionLZW)
                                        icompression = 0
                                    Case 3
                                        oGdPictureImaging.SaveAsJPEG(m_imageid, strPagePath)
                                    Case 4
                                        oGdPictureImaging.SaveAsBMP(m_imageid, strPagePath)
                                    Case 5
                                        oGdPictureImaging.SaveAsPNG(m_imageid, strPagePath)
                                End Select

                                newrow = Me.dsscan.Tables("CHILD").NewRow()
                                Dim iPKPAGEORDERID = Me.dsscan.Tables("CHILD").AsEnumerable().Select(Function(row) row.Field(Of Object)("PAGEID")).Max
                                iPKPAGEORDERID = iPKPAGEORDERID + 1
                                newrow("PAGEID") = dvScan.GetMaxPageId()
                                newrow("DOCID") = iDocucnt
                                newrow("ORDERID") = iPKPAGEORDERID
                                newrow("FILENAME") = strPagePath
                                Me.dsscan.Tables("CHILD").Rows.Add(newrow)

                                dvScan.AddPage(dgitem, CType((newrow("PAGEID")), Integer), CType((newrow("DOCID")), Integer), CType((newrow("ORDERID")), Double), CType((newrow("FILENAME")), String))
                                dvScan.SetTopRowIndex(-1)
                                OptimizeMemory()
                            End If
                        End If

                        ' Reset after every page so only the separator page itself is skipped.
                        blnSkipSeprPage = False
                        ' The acquired image is released whether or not it was saved.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                    Else
                        XtraMessageBox.Show(MainModule.Message("A35"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False

                        Exit Do
                    End If

                    ' A TWAIN state of 5 or lower means the source has no transfer pending, so the
                    ' source is closed and the user is asked what to do next. A higher state means
                    ' more pages are waiting, and the loop acquires again without asking.
                    If oGdPictureImaging.TwainGetState <= 5 Then
                        oGdPictureImaging.TwainCloseSource()
                        TotalPagecount()

                        Dim frmdialg As New frmdialogscan(ireverse, blndonescanning)

                        Dim dlgrslt As Integer
                        ' The flags are read in order, so a later one wins: done overrides reverse
                        ' side, which overrides scan more. Closing the dialog without OK counts as
                        ' done.
                        If frmdialg.ShowDialog = DialogResult.OK Then
                            If frmdialg.blnscanmore = True Then
                                dlgrslt = 1
                            End If
                            If frmdialg.blnreverseside = True Then
                                dlgrslt = 2
                            End If
                            If frmdialg.blndonescanning = True Then
                                dlgrslt = 3
                            End If
                        Else
                            dlgrslt = 3
                        End If
                        frmdialg.Dispose()

                        ' For scan more or reverse side, the source is reopened and the
                        ' start-of-session settings are applied again. File format, multi-transfer
                        ' and file name are not set again here.
                        If dlgrslt <> 3 Then
                            blnresponse = True
                            If dlgrslt = 2 Then
                                ireverse = 1
                            End If

                            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then

                                If chkBatUI.Checked = False Then
                                    oGdPictureImaging.TwainSetAutoSize(False)
                                    setBrit_cont_thresh()
                                    setpapersize()
                                    setresolution()
                                    setscanmode()
                                Else
                                    oGdPictureImaging.TwainSetAutoSize(True)
                                End If

                                If chkBatUI.Checked = True Then
                                    oGdPictureImaging.TwainSetHideUI(False)
                                Else
                                    oGdPictureImaging.TwainSetHideUI(True)
                                End If

                                If blnfeeder = True Then
                                    oGdPictureImaging.TwainSelectFeeder(True)
                                    oGdPictureImaging.TwainSetAutoFeed(True)
                                    oGdPictureImaging.TwainSetAutoScan(True)
                                Else
                                    oGdPictureImaging.TwainSelectFeeder(False)
                                    oGdPictureImaging.TwainSetAutoFeed(False)
                                    oGdPictureImaging.TwainSetAutoScan(False)
                                End If

                                If chkDplx.Checked = True Then
                                    oGdPictureImaging.TwainEnableDuplex(True)
                                Else
                                    oGdPictureImaging.TwainEnableDuplex(False)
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

                                If cmbBatFileFormat.SelectedIndex = 0 Then
                                    oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                                End If
                            Else
                                ' If reopening fails, the A35 message is shown and the loop ends.
                                XtraMessageBox.Show(MainModule.Message("A35"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                blnresponse = False
                            End If
                        Else
                            blnresponse = False
                        End If
                    Else
                        blnresponse = True
                    End If
                Loop Until blnresponse = False
                ' ipagecnt advances by every acquired page, so the next session's folder numbers
                ' continue after this session's.
                ipagecnt = ipagecnt + iCount
            Else
                XtraMessageBox.Show(MainModule.Message("A35"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            ' Reached when the loop ends or the source never opened, but not when an exception
            ' jumps to the Catch; SerialiseDataset then runs for the whole session.
            ireverse = 0
            SerialiseDataset()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on every exit, including errors, so the TWAIN source and source manager are
            ' always closed.
            TotalPagecount()
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes blank pages from the documents selected in dvScan. Each page file that CHILD lists
    ''' for those documents is loaded and tested with IsBlank at the BarEditItem8 threshold. Blank
    ''' pages are logged in dtChanges and then removed together through dvScan.DeletePages.
    ''' </summary>
    Private Sub tbtnDelblnkpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelblnkpg.ItemClick
        Dim arrids, arrpagenames As New ArrayList
        Dim iTotCount As Integer
        Try
            ' iTotCount keeps pkChangeid from before the click, so the dataset is serialised only
            ' when a blank page was logged.
            iTotCount = pkChangeid
            arrpagenames = dvScan.GetSelectedDocInfo
            ' With nothing selected the handler leaves early, before enable_Disable_Import is
            ' called.
            If arrpagenames.Count < 1 Then
                Exit Sub
            End If
            Dim query = dsscan.Tables("CHILD") _
                    .AsEnumerable()

            For k As Integer = 0 To arrpagenames.Count - 1

                Dim iDocId As DVImageViewer.DVViewer.DocDetails
                iDocId = arrpagenames(k)
                ' Pages are matched to a document by DOCID. The Where is evaluated lazily, over
                ' CHILD as it stands when the loop runs.
                Dim result = query.Where(Function(s) s.Field(Of Object)("DOCID") = iDocId.DocId)

                ' ibnkFnd has no initializer, so Visual Basic keeps its value across passes of the
                ' outer loop. Only the first blank page of the whole click raises pkChangeid, and
                ' every deletion from the click shares that PKID.
                Dim ibnkFnd As Integer
                For Each rw As DataRow In result

                    ' Overwrites the form field strfilename; the scan routine sets it again at the
                    ' start of each session.
                    strfilename = rw("FILENAME")
                    ' A zero id means the file could not be loaded, and that page is not tested or
                    ' deleted.
                    Dim i2 As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strfilename)
                    If i2 <> 0 Then
                        If oGdPictureImaging.IsBlank(i2, BarEditItem8.EditValue) Then

                            ibnkFnd = ibnkFnd + 1
                            If ibnkFnd = 1 Then
                                pkChangeid = pkChangeid + 1
                            End If

                            ' Each blank page gets its own dtChanges row carrying the shared PKID,
                            ' the current dataset file name built from dscounter, the page file
                            ' and its PAGEID, with UNDOFLAG 0.
                            Dim rwnew As DataRow = dtChanges.NewRow
                            rwnew("PKID") = pkChangeid
                            rwnew("ACTIONID") = ActionId.DeleteBlankPage
                            rwnew("VIEWMODE") = 0
                            rwnew("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                            rwnew("UNDOFLAG") = 0
                            rwnew("CURRENT_PAGENAME") = strfilename
                            rwnew("PAGEID") = rw("PAGEID")
                            rwnew("ACTION NAME") = My.Resources.Scanner_dtchanges_act_delblnkpg
                            dtChanges.Rows.Add(rwnew)

                            ' AcceptChanges after each row marks the log rows as unchanged
                            ' straight away.
                            dtChanges.AcceptChanges()
                            arrids.Add(rw("PAGEID"))
                        End If
                    End If
                    oGdPictureImaging.ReleaseGdPictureImage(i2)
                Next
            Next
            If arrids.Count > 0 Then

                ' All blank pages found across the selected documents are deleted in a single
                ' call.
                dvScan.DeletePages(arrids)
                ' ipagecnt never drops below the folder numbers already used. The next scan numbers
                ' its page folders from there.
                ipagecnt = Math.Max(ipagecnt, dsscan.Tables("CHILD") _
                    .AsEnumerable() _
                    .Select(Of Object)(Function(row) row.Field(Of Object)("PAGEID")) _
                    .Count)

                If iTotCount <> pkChangeid Then
                    SerialiseDataset()
                End If

            End If
            ' Runs after every completed pass, whether or not any page was deleted.
            enable_Disable_Import(0)
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' While zone OCR is on, a mouse-down on the profile grid copies the captured ocrtext into the
    ''' focused row's PROPERTYVALUE when its DATATYPE is TEXT. ocrtext is then emptied, so the same
    ''' text is pasted only once.
    ''' </summary>
    Private Sub PropProfSim_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PropProfSim.MouseDown
        Try
            If blnZoneOCR = True Then
                ' gdProfile is cast to GridControl to reach its default GridView and the focused
                ' row.
                Dim dv As DevExpress.XtraGrid.GridControl = DirectCast(PropProfSim.gdProfile, DevExpress.XtraGrid.GridControl)
                Dim lv As DevExpress.XtraGrid.Views.Grid.GridView = dv.DefaultView

                If lv.GetRowCellValue(lv.FocusedRowHandle, "DATATYPE") = "TEXT" Then

                    lv.SetFocusedRowCellValue("PROPERTYVALUE", ocrtext)
                    ocrtext = ""
                End If

            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles focus events from both profile controls; with zone OCR on, focusedcontrol remembers
    ''' the control that last received focus.
    ''' </summary>
    Private Sub profpropbat_gotfocus_profile(ByVal sender As Object) Handles PropProfSim.gotfocus_profile, profpropbat.gotfocus_profile
        Try
            If blnZoneOCR = True Then
                focusedcontrol = sender

            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles ProfileChanged from both profile controls. The previous lookup dataset dslkp is
    ''' disposed and replaced with an empty one, and strProfID takes the new profile id; a Nothing
    ''' argument keeps the old id.
    ''' </summary>
    Private Sub PropProfSim_profilechanged(ByVal str As Object) Handles PropProfSim.ProfileChanged, profpropbat.ProfileChanged
        Dim arrfoldersContents As New ArrayList
        Try
            If dslkp IsNot Nothing Then
                dslkp.Dispose()
            End If

            dslkp = New DataSet
            If Not str Is Nothing Then
                strProfID = str.ToString
            End If

            If blnupdating = True Then
                Exit Sub
            End If
        Catch ex As Exception
            ' A failure clears blnupdating, the flag tested above.
            blnupdating = False
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
