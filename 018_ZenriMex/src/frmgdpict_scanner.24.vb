' Handles three scanner-form toolbar actions on the pages of the current batch: splitting a
' document at the selected page, rescanning to replace the first selected page and insert further
' pages after the selection, and rescanning to replace each selected page in turn. All three edit
' the "CHILD" table of dsscan, whose rows are found by PAGEID. Each one logs a row in dtChanges,
' numbered from pkChangeid, then calls SerialiseDataset. The two rescan handlers drive one TWAIN
' session through oGdPictureImaging: open the source, apply the form's settings, acquire pages in
' a loop, ask the user through frmdialogscan whether to go on, and close the source and refresh
' the dvScan gallery in Finally.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports ProfileProperty
Imports GdPicture
Imports DVCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Properties"

#End Region

    ''' <summary>
    ''' Splits the focused document at the single selected page into a new document. It records the
    ''' split's profile data under a new document counter, reloads the batch fields from that data,
    ''' and logs one Split row. If zero or several pages are selected, nothing happens.
    ''' </summary>
    Private Sub tbtnSplit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSplit.ItemClick, tbtnSplitPgView.ItemClick, poptbtnSplit.ItemClick
        Dim PageIds As New ArrayList
        Try
            ' The split point must be unambiguous, so the whole body runs only when
            ' GetSelectedPageInfo returns exactly one entry.
            PageIds = dvScan.GetSelectedPageInfo
            If PageIds.Count = 1 Then
                tbtnUndo.Enabled = True
                Dim pd As DVImageViewer.DVViewer.PageDetails = PageIds.Item(0)
                ' The page row is read before SplitDocumentFromSelectedPage runs. Its FILENAME and
                ' PAGEID are the values the change row stores later, so they describe the page as
                ' it was before the split.
                Dim dr As DataRow = dsscan.Tables("CHILD").Rows.Find(pd.PageId)
                Dim strorgFilename As String = dr.Item("FILENAME")
                Dim iorgPageno As Integer = dr.Item("PAGEID")
                ' blnscanProf is cleared for the length of the split and set back to True only at
                ' the end of the success path. An exception thrown in between leaves it False.
                blnscanProf = False
                ' With blncustomname False the default name generator is used; otherwise
                ' setFileName supplies the name for the new document.
                If (blncustomname = False) Then
                    strDocName = setdefaultFileName()
                Else
                    strDocName = setFileName()
                End If
                ' iDocucnt is raised before the split, so the new document and its profile entry
                ' share the same number. For example, a value of 3 becomes 4, and 4 is passed to
                ' both SplitDocumentFromSelectedPage and setFiledetailsprofiledata.
                iDocucnt = iDocucnt + 1
                dvScan.SplitDocumentFromSelectedPage(iDocucnt, strDocName)
                Dim strfoldepath_prof As String
                ' A focused tree node whose PATH is "DV" stands for the root, and strfolderid is
                ' stored as the folder in its place. Any other node's PATH is stored as it is.
                If trvBatLocation.FocusedNode.Item("PATH") = "DV" Then
                    strfoldepath_prof = strfolderid
                Else
                    strfoldepath_prof = trvBatLocation.FocusedNode.Item("PATH")
                End If
                ' The new document's profile is written with the current section and description,
                ' an empty second and fourth text argument, and the whole-page OCR option.
                profpropbat.setFiledetailsprofiledata(iDocucnt.ToString, strDocName, strfoldepath_prof, section, txtBatDesc.EditValue, "", ProfileProperty.ProfileProperty.OCRProf.OCR_Entire_Page, "")

                ' The profile is read back by the same counter, and the batch name, description,
                ' tree focus and section lookup are filled from what was stored rather than from
                ' the values just passed in.
                profpropbat.getFileDetailsprofiledata(iDocucnt)
                txtBatDesc.Text = profpropbat.Desc
                txtBatName.Text = profpropbat.FileName

                setTreeFocusNode(profpropbat.FolderPath)
                GetSection_Batch(profpropbat.FolderPath)
                lkpBatSection.EditValue = profpropbat.Sectionid

                Dim Changesrw As DataRow
                Changesrw = dtChanges.NewRow
                ' The new change id is one above the last one used, and pkChangeid is then raised
                ' to match, so the row's id and the counter stay equal.
                Changesrw.Item(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                Changesrw.Item(1) = ActionId.Split

                ' The third column is 1 only when the split came from the page-view button
                ' (tbtnSplitPgView) and 0 for the toolbar and popup buttons that share this
                ' handler.
                If e.Item.Name <> "tbtnSplitPgView" Then
                    Changesrw.Item(2) = 0
                Else
                    Changesrw.Item(2) = 1
                End If
                ' The dataset name recorded with the change is built from dscounter as it stands
                ' when the split is logged.
                Changesrw.Item(3) = "Scannerxml_" & dscounter & ".xml"
                Changesrw.Item(4) = 0
                Changesrw.Item(5) = strorgFilename
                Changesrw.Item(6) = iorgPageno
                Changesrw.Item("ACTION NAME") = My.Resources.Scanner_dtchanges_act_split
                dtChanges.Rows.Add(Changesrw)

                ' The dataset is serialised only after the change row has been added, so the
                ' logged row and the saved state are written together.
                SerialiseDataset()
                blnscanProf = True
            End If

        Catch ex As Exception
            ' Any exception is written to the log and shown only when show_error is set; the
            ' handler then returns without rethrowing.
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rescans from the TWAIN source with the current selection as the target. The first acquired
    ''' page replaces the file of the first selected page. Every later page becomes a new page
    ''' inserted after the last selected page, each one placed after the one inserted before it. One
    ''' change row is logged per page, all sharing one PKID.
    ''' </summary>
    Private Sub tbtnReplaceSelRescan_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnReplaceSelRescan.ItemClick
        Dim NewPageId As Integer
        Dim iOrgOrderid As Double
        Dim iInsOrderid As Double
        Dim intDocId As Integer
        Dim PageIds As New ArrayList
        Dim Changesrw As DataRow
        Dim icnt As Integer = 0
        Dim frm As frmdialogscan
        Dim blnscanmore As Integer
        Try

            PageIds = dvScan.GetSelectedPageInfo

            ' With nothing selected no scanner is opened; the Finally block still closes the
            ' source and refreshes the gallery.
            If PageIds.Count > 0 Then
                ' If the default scanner cannot be opened, the loop is skipped entirely and no
                ' pages change.
                If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) Then

                    ireverse = 1
                    blnresponse = True

                    ' The first scanner option reads chkScanUI and the other reads chkBatUI. When
                    ' that box is unchecked, brightness, contrast, threshold, paper size,
                    ' resolution and mode are pushed to the driver. When it is checked, only
                    ' auto-size is turned on and the rest is left to the driver's own dialog.
                    If rdgScanner.SelectedIndex = 0 Then
                        If chkScanUI.Checked = False Then
                            Call setBrit_cont_thresh()
                            Call setpapersize()
                            Call setresolution()
                            Call setscanmode()
                        Else
                            oGdPictureImaging.TwainSetAutoSize(True)
                        End If

                    Else
                        If chkBatUI.Checked = False Then
                            Call setBrit_cont_thresh()
                            Call setpapersize()
                            Call setresolution()
                            Call setscanmode()
                        Else
                            oGdPictureImaging.TwainSetAutoSize(True)
                        End If
                    End If
                    ' The same checkbox chosen by rdgScanner decides whether the driver's dialog
                    ' is shown: checked shows it, unchecked hides it.
                    If rdgScanner.SelectedIndex = 0 Then
                        If chkScanUI.Checked = True Then
                            oGdPictureImaging.TwainSetHideUI(False)
                        Else
                            oGdPictureImaging.TwainSetHideUI(True)
                        End If
                    Else
                        If chkBatUI.Checked = True Then
                            oGdPictureImaging.TwainSetHideUI(False)
                        Else
                            oGdPictureImaging.TwainSetHideUI(True)
                        End If
                    End If

                    If chkDplx.Checked = True Then
                        oGdPictureImaging.TwainEnableDuplex(True)
                    Else
                        oGdPictureImaging.TwainEnableDuplex(False)
                    End If
                    ' blnfeeder switches the document feeder, auto-feed and auto-scan on or off
                    ' together.
                    If blnfeeder = True Then
                        oGdPictureImaging.TwainSelectFeeder(True)
                        oGdPictureImaging.TwainSetAutoFeed(True)
                        oGdPictureImaging.TwainSetAutoScan(True) '' Adf
                    Else
                        oGdPictureImaging.TwainSelectFeeder(False)
                        oGdPictureImaging.TwainSetAutoFeed(False)
                        oGdPictureImaging.TwainSetAutoScan(False) '' Adf
                    End If
                    If chkAutoDeskew.Checked = True Then
                        oGdPictureImaging.TwainSetAutomaticDeskew(True)
                    Else
                        oGdPictureImaging.TwainSetAutomaticDeskew(False)
                    End If
                    ' chkHdIndi works inverted: when it is checked, the progress indicators are
                    ' turned off.
                    If chkHdIndi.Checked = True Then
                        oGdPictureImaging.TwainSetIndicators(False)
                    Else
                        oGdPictureImaging.TwainSetIndicators(True)
                    End If
                    ' Format index 0 saves CCITT Group 4 TIFF, a bilevel compression, so
                    ' black-and-white pixels are requested for it. When appending (blnApndFlg),
                    ' this happens only if the target strsaveto ends in TIF or TIFF, compared in
                    ' upper case.
                    If blnApndFlg = True Then
                        If strsaveto.ToUpper(Cl_En).EndsWith("TIF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                            If cmbFileFormat.SelectedIndex = 0 Then
                                oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                            End If
                        End If
                    Else
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                        End If

                    End If

                    ' pkChangeid is raised once for the whole scan session. Every change row
                    ' logged inside the loop reuses this value as its PKID.
                    pkChangeid = pkChangeid + 1
                    Do
                        ' A return value of 0 means no image was acquired. That skips all page
                        ' handling, but the state check below still runs.
                        m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                        If m_imageid <> 0 Then
                            Call TotalPagecount()
                            Call ScanPref(m_imageid)
                            ' icnt counts the pages handled in this session; only the first page
                            ' (icnt 0) takes the replace path.
                            If icnt < 1 Then
                                Dim pd As DVImageViewer.DVViewer.PageDetails = PageIds.Item(icnt)
                                intDocId = pd.DocId
                                strfilename = pd.FileName
                                NewPageId = pd.PageId
                                ' A page whose file name begins with "_" gets a new folder named
                                ' after its PAGEID under strScanFolderName and a file named
                                ' Etmpscan0.
                                If strfilename.Substring(strfilename.LastIndexOf("\") + 1).StartsWith("_") = True Then
                                    strfilename = "Etmpscan" & 0
                                    System.IO.Directory.CreateDirectory(strScanFolderName & CStr(NewPageId))
                                    strfilename = strScanFolderName & CStr(NewPageId) & "\" & strfilename

                                Else
                                    ' Otherwise the name is taken to start with the 8-character
                                    ' "Etmpscan" prefix followed by a number, and the next number
                                    ' is used in the same folder. For example, ...\Etmpscan3.tif
                                    ' gives index 9 for the dot, "3" as the number, and
                                    ' ...\Etmpscan4. A name without that shape makes CInt or
                                    ' Substring throw, and the outer Catch handles it.
                                    Dim sfile As String
                                    Dim icntpos As Integer
                                    Dim fileno As Integer
                                    icntpos = System.IO.Path.GetFileName(strfilename).IndexOf(".")
                                    fileno = CInt(System.IO.Path.GetFileName(strfilename).Substring(8, icntpos - 8)) + 1
                                    sfile = "Etmpscan{0}"
                                    strfilename = strfilename.Substring(0, strfilename.LastIndexOf("\") + 1) & String.Format(sfile, fileno)

                                End If
                                ' The extension and encoder follow cmbFileFormat. For indexes 0–2,
                                ' icompression is set to 1 for CCITT4 and 0 for LZW. JPEG, BMP and
                                ' PNG leave icompression as it was, and any other index saves
                                ' nothing and leaves the name without an extension.
                                Select Case cmbFileFormat.SelectedIndex
                                    Case 0
                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1
                                    Case 1
                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                        icompression = 0
                                    Case 2
                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                        icompression = 0
                                    Case 3
                                        strfilename = strfilename & ".jpg"
                                        oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                    Case 4
                                        strfilename = strfilename & ".bmp"
                                        oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                    Case 5
                                        strfilename = strfilename & ".png"
                                        oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)
                                End Select
                                Dim drScan As DataRow
                                ' The row's new file name is committed at once with AcceptChanges,
                                ' so the row is left Unchanged rather than Modified.
                                drScan = dsscan.Tables("CHILD").Rows.Find(NewPageId)
                                drScan("FILENAME") = strfilename
                                dsscan.Tables("CHILD").AcceptChanges()
                                ' The GdPicture image is released once it has been saved, before
                                ' the viewer reloads the page from the file.
                                oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                                Dim arrayids As New ArrayList
                                arrayids.Add(pd.PageId)
                                dvScan.UpdateImage(arrayids)

                                icnt = icnt + 1
                            Else
                                ' Every page after the first is placed after the last selected
                                ' page, so the order of the selection list decides where the
                                ' inserted pages go.
                                Dim pd As DVImageViewer.DVViewer.PageDetails = PageIds.Item(PageIds.Count - 1)
                                intDocId = pd.DocId
                                ' iOrgOrderid is taken from the selected page only on the first
                                ' insert (icnt 1). After that, the value left by the previous
                                ' insert is used, so each new page follows the one before it.
                                If icnt = 1 Then iOrgOrderid = pd.OrderId
                                ' The new PAGEID is one above the highest the viewer reports,
                                ' which keeps it distinct from every existing page.
                                NewPageId = dvScan.GetMaxPageId() + 1

                                Dim dspages As EnumerableRowCollection
                                Dim query1 As EnumerableRowCollection
                                Dim iNewOrderid As Double

                                dspages = dsscan.Tables("CHILD").AsEnumerable
                                query1 = From PageD In dspages _
                                     Where PageD.Item("DOCID") = intDocId AndAlso PageD.Item("ORDERID") > iOrgOrderid _
                                     Order By PageD.Item("ORDERID") _
                                     Select PageD
                                ' The query is sorted by ORDERID, so the first row holds the
                                ' ORDERID of the next page after iOrgOrderid and the loop stops
                                ' after reading it. With no later page in the document,
                                ' iInsOrderid is iOrgOrderid + 1.
                                iInsOrderid = iOrgOrderid + 1
                                For Each row1 As DataRow In query1
                                    iInsOrderid = row1.Item("ORDERID")
                                    Exit For
                                Next

                                ' Each inserted page gets its own folder named after its new
                                ' PAGEID, holding Etmpscan0 with the chosen extension.
                                strfilename = "Etmpscan" & 0
                                System.IO.Directory.CreateDirectory(strScanFolderName & CStr(NewPageId))
                                strfilename = strScanFolderName & CStr(NewPageId) & "\" & strfilename
                                Select Case cmbFileFormat.SelectedIndex
                                    Case 0
                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1
                                    Case 1
                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                        icompression = 0
                                    Case 2
                                        strfilename = strfilename & ".tif"
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                        icompression = 0
                                    Case 3
                                        strfilename = strfilename & ".jpg"
                                        oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                    Case 4
                                        strfilename = strfilename & ".bmp"
                                        oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                    Case 5
                                        strfilename = strfilename & ".png"
                                        oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)
                                End Select
                                ' The new page's ORDERID is the midpoint between the ORDERID of
                                ' the last selected page, or of the page added before it, and the
                                ' next page's ORDERID. For example, 4 and 5 give 4.5. ORDERID is a Double,
                                ' so such a value fits between existing pages without renumbering
                                ' them.
                                iNewOrderid = (iInsOrderid + iOrgOrderid) / 2
                                ' The inserted row carries only PAGEID, DOCID, ORDERID and
                                ' FILENAME.
                                Dim drchild As DataRow
                                drchild = dsscan.Tables("CHILD").NewRow
                                drchild("PAGEID") = NewPageId
                                drchild("DOCID") = intDocId
                                drchild("ORDERID") = iNewOrderid
                                drchild("FILENAME") = strfilename

                                oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                                ' This row is added without AcceptChanges, so it stays in the
                                ' Added state, unlike the replaced row above.
                                dsscan.Tables("CHILD").Rows.Add(drchild)

                                Dim arrayids As New ArrayList
                                arrayids.Add(pd.PageId)
                                dvScan.UpdateImage(arrayids)

                                ' Moving iOrgOrderid to the midpoint halves the gap again on the
                                ' next page. With a last selected ORDERID of 4 and a next page at
                                ' 5, the inserts get 4.5, then 4.75, then 4.875.
                                iOrgOrderid = (iInsOrderid + iOrgOrderid) / 2
                                icnt = icnt + 1
                            End If
                            ' A change row is logged for every acquired page, both the replaced
                            ' one and the inserted ones. Each row holds that page's file name and
                            ' PAGEID.
                            Changesrw = dtChanges.NewRow
                            Changesrw("PKID") = pkChangeid
                            Changesrw("ACTIONID") = ActionId.RescanReplaceFirstPage
                            Changesrw("VIEWMODE") = 0
                            Changesrw("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                            Changesrw("UNDOFLAG") = 0
                            Changesrw("CURRENT_PAGENAME") = strfilename
                            Changesrw("PAGEID") = NewPageId
                            Changesrw("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rescanreplacefst
                            dtChanges.Rows.Add(Changesrw)

                            ' ipagecnt is recounted from the CHILD table after every page, so it
                            ' includes the pages just inserted.
                            ipagecnt = (From row1 In dsscan.Tables("CHILD") Select (row1.Item("PAGEID"))).Count
                            SerialiseDataset()
                        End If

                        ' A TWAIN state below 6 means the source is no longer transfer-ready and
                        ' no page is waiting. The source is then closed and the user is asked how
                        ' to continue. Otherwise the loop goes straight on to the next page.
                        If oGdPictureImaging.TwainGetState() < 6 Then
                            oGdPictureImaging.TwainCloseSource()
                            ' The dialog receives the current ireverse and blndonescanning values.
                            frm = New frmdialogscan(ireverse, blndonescanning)
                            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                ' The three flags are checked in order, so a later one wins: done
                                ' (3) over reverse side (2) over scan more (1). Cancelling counts
                                ' as done. blnscanmore is not reset between passes, so an OK with
                                ' no flag set keeps the previous choice, which starts at 0.
                                If frm.blnscanmore = True Then
                                    blnscanmore = 1
                                End If
                                If frm.blnreverseside = True Then
                                    blnscanmore = 2
                                End If
                                If frm.blndonescanning = True Then
                                    blnscanmore = 3
                                End If
                            Else
                                blnscanmore = 3
                            End If

                            ' Choosing the reverse side resets ireverse to 1. Otherwise it goes
                            ' from 1 to 2 on the first "scan more" and then alternates 0, 2, 0,
                            ' and so on.
                            If blnscanmore <> 3 Then
                                blnresponse = True
                                If blnscanmore = 2 Then
                                    ireverse = 1
                                Else
                                    If ireverse <= 1 Then
                                        ireverse = 2
                                    Else
                                        ireverse = 0
                                    End If
                                End If

                                ' The source is reopened and the same settings are applied again,
                                ' because closing it above ended the previous session.
                                If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) Then
                                    If rdgScanner.SelectedIndex = 0 Then
                                        If chkScanUI.Checked = False Then
                                            Call setBrit_cont_thresh()
                                            Call setpapersize()
                                            Call setresolution()
                                            Call setscanmode()
                                        Else
                                            oGdPictureImaging.TwainSetAutoSize(True)
                                        End If

                                    Else
                                        If chkBatUI.Checked = False Then
                                            Call setBrit_cont_thresh()
                                            Call setpapersize()
                                            Call setresolution()
                                            Call setscanmode()
                                        Else
                                            oGdPictureImaging.TwainSetAutoSize(True)
                                        End If
                                    End If
                                    If rdgScanner.SelectedIndex = 0 Then
                                        If chkScanUI.Checked = True Then
                                            oGdPictureImaging.TwainSetHideUI(False)
                                        Else
                                            oGdPictureImaging.TwainSetHideUI(True)
                                        End If
                                    Else
                                        If chkBatUI.Checked = True Then
                                            oGdPictureImaging.TwainSetHideUI(False)
                                        Else
                                            oGdPictureImaging.TwainSetHideUI(True)
                                        End If
                                    End If
                                    ' Multiple transfers are enabled only on this reopened
                                    ' session, not on the first opening.
                                    oGdPictureImaging.TwainSetMultiTransfer(True)
                                    If blnfeeder = True Then
                                        oGdPictureImaging.TwainSelectFeeder(True)
                                        oGdPictureImaging.TwainSetAutoFeed(True)
                                        oGdPictureImaging.TwainSetAutoScan(True) '' Adf
                                    Else
                                        oGdPictureImaging.TwainSelectFeeder(False)
                                        oGdPictureImaging.TwainSetAutoFeed(False)
                                        oGdPictureImaging.TwainSetAutoScan(False) '' Adf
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
                                    If blnApndFlg = True Then
                                        If strsaveto.ToUpper(Cl_En).EndsWith("TIF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                                            If cmbFileFormat.SelectedIndex = 0 Then
                                                oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                                            End If
                                        End If
                                    Else
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                                        End If
                                    End If
                                Else
                                    ' If the scanner cannot be reopened, a message is shown and
                                    ' the loop ends; the Finally block still closes the source.
                                    XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    blnresponse = False
                                End If
                            Else
                                blnresponse = False
                            End If
                        Else
                            ' Pages are still pending in the feeder, so the loop acquires again
                            ' without asking the user.
                            blnresponse = True
                        End If
                    Loop While blnresponse

                End If


            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            ' The source is closed on every exit path, and the gallery is refilled for the focused
            ' document at the current position. The page total is then recounted.
            Call oGdPictureImaging.TwainCloseSource()
            dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.currentpos, dvScan.GetFocusedDocInfo.DocId, -1)
            Call TotalPagecount()
        End Try
    End Sub

    ''' <summary>
    ''' Rescans the selected pages one for one: the nth acquired page replaces the file of the nth
    ''' selected page, in selection order. Pages acquired beyond the number selected are released
    ''' without being stored. Each replacement logs one change row under a PKID shared by the whole
    ''' session.
    ''' </summary>
    Private Sub tbtnReplaceRescan_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnReplaceRescan.ItemClick
        Dim PageIds As New ArrayList
        Dim intDocId As Integer
        Dim Changesrw As DataRow
        Dim icnt As Integer = 0
        Dim orgPageid As Integer
        Dim pd As DVImageViewer.DVViewer.PageDetails

        Dim arrayids As ArrayList
        Dim iextnpos As Integer
        Dim ifileno As Integer
        Dim frm As frmdialogscan
        Dim blnscanmore As Integer
        Try
            PageIds = dvScan.GetSelectedPageInfo
            ' With nothing selected the handler returns at once; because this is inside the Try,
            ' the Finally block still runs.
            If PageIds.Count < 1 Then Exit Sub
            If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) Then

                blnresponse = True
                ireverse = 1
                If rdgScanner.SelectedIndex = 0 Then
                    If chkScanUI.Checked = False Then
                        Call setBrit_cont_thresh()
                        Call setpapersize()
                        Call setresolution()
                        Call setscanmode()
                    Else
                        oGdPictureImaging.TwainSetAutoSize(True)
                    End If

                Else
                    If chkBatUI.Checked = False Then
                        Call setBrit_cont_thresh()
                        Call setpapersize()
                        Call setresolution()
                        Call setscanmode()
                    Else
                        oGdPictureImaging.TwainSetAutoSize(True)
                    End If
                End If
                If rdgScanner.SelectedIndex = 0 Then
                    If chkScanUI.Checked = True Then
                        oGdPictureImaging.TwainSetHideUI(False)
                    Else
                        oGdPictureImaging.TwainSetHideUI(True)
                    End If
                Else
                    If chkBatUI.Checked = True Then
                        oGdPictureImaging.TwainSetHideUI(False)
                    Else
                        oGdPictureImaging.TwainSetHideUI(True)
                    End If
                End If

                If chkDplx.Checked = True Then
                    oGdPictureImaging.TwainEnableDuplex(True)
                Else
                    oGdPictureImaging.TwainEnableDuplex(False)
                End If
                If blnfeeder = True Then
                    oGdPictureImaging.TwainSelectFeeder(True)
                    oGdPictureImaging.TwainSetAutoFeed(True)
                    oGdPictureImaging.TwainSetAutoScan(True) '' Adf
                Else
                    oGdPictureImaging.TwainSelectFeeder(False)
                    oGdPictureImaging.TwainSetAutoFeed(False)
                    oGdPictureImaging.TwainSetAutoScan(False) '' Adf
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
                If blnApndFlg = True Then
                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                        End If
                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                    End If
                End If

                ' One PKID is reserved for every replacement logged in this session.
                pkChangeid = pkChangeid + 1

                Do

                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then
                        Call TotalPagecount()
                        ' Once icnt reaches the number of selected pages, further acquired images
                        ' are released and discarded, though the loop goes on until the user
                        ' stops.
                        If (icnt <= PageIds.Count - 1) Then
                            Call ScanPref(m_imageid)

                            pd = PageIds.Item(icnt)
                            strfilename = pd.FileName
                            orgPageid = pd.PageId
                            intDocId = pd.DocId

                            ' This follows the same naming rule as the other rescan. A name
                            ' starting with "_" gets a new per-PAGEID folder holding Etmpscan0.
                            ' Any other name must be "Etmpscan" plus a number, and that number is
                            ' raised by one; for example Etmpscan7.png becomes Etmpscan8.
                            If strfilename.Substring(strfilename.LastIndexOf("\") + 1).StartsWith("_") = True Then
                                strfilename = "Etmpscan" & 0
                                System.IO.Directory.CreateDirectory(strScanFolderName & CStr(orgPageid))
                                strfilename = strScanFolderName & CStr(orgPageid) & "\" & strfilename
                            Else
                                iextnpos = System.IO.Path.GetFileName(strfilename).IndexOf(".")
                                ifileno = CInt(System.IO.Path.GetFileName(strfilename).Substring(8, iextnpos - 8)) + 1
                                strfilename = strfilename.Substring(0, strfilename.LastIndexOf("\") + 1) & String.Format("Etmpscan{0}", ifileno)
                            End If
                            ' The format switch matches the one above. Indexes 0–2 write TIFF and
                            ' set icompression, 3–5 write JPEG, BMP or PNG, and any other index
                            ' writes no file.
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Case 1
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2
                                    strfilename = strfilename & ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3
                                    strfilename = strfilename & ".jpg"
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                Case 4
                                    strfilename = strfilename & ".bmp"
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                Case 5
                                    strfilename = strfilename & ".png"
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)
                            End Select

                            Dim drScan As DataRow
                            ' The PAGEID of the selected page is kept, so only its FILENAME
                            ' changes, and the change is committed with AcceptChanges.
                            drScan = dsscan.Tables("CHILD").Rows.Find(orgPageid)
                            drScan("FILENAME") = strfilename
                            dsscan.Tables("CHILD").AcceptChanges()

                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)

                            arrayids = New ArrayList
                            arrayids.Add(pd.PageId)
                            dvScan.UpdateImage(arrayids)

                            icnt = icnt + 1

                            ' The change row records the new file name and the unchanged PAGEID,
                            ' and the dataset is serialised after each page.
                            Changesrw = dtChanges.NewRow
                            Changesrw("PKID") = pkChangeid
                            Changesrw("ACTIONID") = ActionId.RescanReplaceSelectedPages
                            Changesrw("VIEWMODE") = 0
                            Changesrw("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                            Changesrw("UNDOFLAG") = 0
                            Changesrw("CURRENT_PAGENAME") = strfilename
                            Changesrw("PAGEID") = orgPageid
                            Changesrw("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rescanreplace
                            dtChanges.Rows.Add(Changesrw)
                            SerialiseDataset()
                        Else
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                        End If


                        ' A state below 6 means no page is waiting. The source is closed and the
                        ' dialog decides, with the same precedence as above, whether to reopen or
                        ' stop.
                        If oGdPictureImaging.TwainGetState() < 6 Then
                            oGdPictureImaging.TwainCloseSource()
                            frm = New frmdialogscan(ireverse, blndonescanning)
                            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                If frm.blnscanmore = True Then
                                    blnscanmore = 1
                                End If
                                If frm.blnreverseside = True Then
                                    blnscanmore = 2
                                End If
                                If frm.blndonescanning = True Then
                                    blnscanmore = 3
                                End If
                            Else
                                blnscanmore = 3
                            End If

                            If blnscanmore <> 3 Then
                                blnresponse = True
                                If blnscanmore = 2 Then
                                    ireverse = 1
                                Else
                                    If ireverse <= 1 Then
                                        ireverse = 2
                                    Else
                                        ireverse = 0
                                    End If
                                End If

                                If oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner) Then
                                    If rdgScanner.SelectedIndex = 0 Then
                                        If chkScanUI.Checked = False Then
                                            ' When the driver's dialog is hidden, auto-size is
                                            ' turned off explicitly before the form's settings are
                                            ' pushed again.
                                            oGdPictureImaging.TwainSetAutoSize(False)
                                            Call setBrit_cont_thresh()
                                            Call setpapersize()
                                            Call setresolution()
                                            Call setscanmode()
                                        Else
                                            oGdPictureImaging.TwainSetAutoSize(True)
                                        End If

                                    Else
                                        If chkBatUI.Checked = False Then
                                            oGdPictureImaging.TwainSetAutoSize(False)
                                            Call setBrit_cont_thresh()
                                            Call setpapersize()
                                            Call setresolution()
                                            Call setscanmode()
                                        Else
                                            oGdPictureImaging.TwainSetAutoSize(True)
                                        End If
                                    End If
                                    If rdgScanner.SelectedIndex = 0 Then
                                        If chkScanUI.Checked = True Then
                                            oGdPictureImaging.TwainSetHideUI(False)
                                        Else
                                            oGdPictureImaging.TwainSetHideUI(True)
                                        End If
                                    Else
                                        If chkBatUI.Checked = True Then
                                            oGdPictureImaging.TwainSetHideUI(False)
                                        Else
                                            oGdPictureImaging.TwainSetHideUI(True)
                                        End If
                                    End If
                                    oGdPictureImaging.TwainSetMultiTransfer(True)
                                    If blnfeeder = True Then
                                        oGdPictureImaging.TwainSelectFeeder(True)
                                        oGdPictureImaging.TwainSetAutoFeed(True)
                                        oGdPictureImaging.TwainSetAutoScan(True) '' Adf
                                    Else
                                        oGdPictureImaging.TwainSelectFeeder(False)
                                        oGdPictureImaging.TwainSetAutoFeed(False)
                                        oGdPictureImaging.TwainSetAutoScan(False) '' Adf
                                    End If
                                    If chkDplx.Checked = True Then
                                        oGdPictureImaging.TwainEnableDuplex(True)
                                    Else
                                        oGdPictureImaging.TwainEnableDuplex(False)
                                    End If
                                    If blnApndFlg = True Then
                                        If strsaveto.ToUpper(Cl_En).EndsWith("TIF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                                            If cmbFileFormat.SelectedIndex = 0 Then
                                                oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                                            End If
                                        End If
                                    Else
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPT_BW)
                                        End If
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
                    Else
                        ' A failed acquisition here shows the scanner message and ends the loop.
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                    End If
                Loop While blnresponse
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            ' The source is always closed, then the page total is recounted and the gallery is
            ' refilled for the focused document.
            Call oGdPictureImaging.TwainCloseSource()
            Call TotalPagecount()
            dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.currentpos, dvScan.GetFocusedDocInfo.DocId, -1)
        End Try
    End Sub
End Class
