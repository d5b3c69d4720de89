' Rescans pages from the default TWAIN scanner through GdPicture and inserts them into the scanned
' set. Each page is saved to its own folder and added to the CHILD page table and the dvScan
' viewer, either after the selected page or at the end of the selected document. Each page also
' appends a row to dtChanges, all under one PKID per session, and the dataset is serialised once
' scanning stops. Between batches a dialog lets the user scan more, turn to the reverse side or
' finish, and the source is reopened with the same settings. TotalPagecount keeps the page-count
' label in step with CHILD, while the focus and key handlers update toolbar state and roll back a
' pending cut.
Imports System.Data.DataTable
Imports System.IO
Imports GdPicture
Imports System.Transactions
Imports DVCommon.ModMain
Imports DVCommon.clsGridHelper
Imports DevExpress.XtraEditors


Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

    'GdPictureImaging instance
    'This field stores the GdPictureImage handle
#End Region

#Region "Controls"

#End Region

#Region "Rescan and Insert"

    ''' <summary>
    ''' Runs one rescan-and-insert session. It reads the selection, opens and configures the
    ''' scanner, and then loops. Each pass acquires one image, saves it, adds it to CHILD, the
    ''' viewer and dtChanges, and then decides whether to keep acquiring. Scanner errors and data
    ''' errors are logged in the Catch block. The Finally block always closes the source and
    ''' refreshes the gallery and page count.
    ''' </summary>
    Private Sub tbtnInsertRescan_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnInsertRescan.ItemClick
        ' Upper bound for the ORDERID of the next page when inserting after a page: either the
        ' next ORDERID in the document or a value derived from the insertion point.
        Dim l_dbSelectedPagePlace As Double
        ' Insertion point for page mode. It starts at the selected page's ORDERID and then moves
        ' to each newly inserted page, so a multi-page scan keeps its scan order.
        Dim l_dbInsertAfter As Double
        ' Batch dialog choice. The value 1 means scan more, 2 means reverse side and 3 means done.
        ' It is only read after the dialog has set it.
        Dim iscanaction As Integer
        Dim drinsert As DataRow
        Dim arrSelectedInfo As New ArrayList
        Dim blnIsDocSelected As Boolean = False
        Dim p As Integer = 0
        ' Counts inserted pages. Page mode uses it only to tell the first acquisition (i = 0) from
        ' later ones.
        Dim i As Integer
        Try

            'Selected Page/Document Properties
            If dvScan.GetSelectedPageCount = 0 Then
                blnIsDocSelected = True
                arrSelectedInfo = dvScan.GetSelectedDocInfo
            Else
                arrSelectedInfo = dvScan.GetSelectedPageInfo
                blnIsDocSelected = False
            End If
            ' Nothing selected means there is no target, so the scanner is never opened.
            If arrSelectedInfo.Count < 1 Then Exit Sub
            Dim oPageInfo As New DVImageViewer.DVViewer.PageDetails
            Dim oDocInfo As New DVImageViewer.DVViewer.DocDetails
            oGdPictureImaging.TwainSetMultiTransfer(True)
            If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                ' Starts the reverse-side state at 1 for this session. It is passed to the batch
                ' dialog and cycled after each batch below.
                ireverse = 1
                ' Without the driver UI, brightness, paper size, resolution and mode come from the
                ' form. With the UI shown, the driver's dialog sets them and only auto-size is
                ' requested here.
                If chkScanUI.Checked = False Then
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

                oGdPictureImaging.TwainSetMultiTransfer(True)

                ' Feeder, auto-feed and auto-scan are switched together from one flag, so a feeder
                ' batch runs without prompting between sheets.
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
                ' The checkbox hides progress indicators, so its checked state turns indicators
                ' off.
                If chkHdIndi.Checked = True Then
                    oGdPictureImaging.TwainSetIndicators(False)
                Else
                    oGdPictureImaging.TwainSetIndicators(True)
                End If

                ' Format index 0 saves as CCITT4 TIFF, which needs bilevel images, so the scanner
                ' is asked for black-and-white. When appending to an existing file, this only
                ' happens if the target path ends in TIF or TIFF.
                If (blnApndFlg = True) Then

                    If strsaveto.ToUpper(Cl_En).EndsWith("TIF") = True OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") = True Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                        End If
                    End If
                Else
                    If cmbFileFormat.SelectedIndex = 0 Then
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                    Else
                    End If
                End If
                ' One increment per session, so every dtChanges row written in this loop shares
                ' the same PKID and can be handled as one change group.
                pkChangeid = pkChangeid + 1
                Do
                    'This variable stores the last acquired GdPictureImage 'handle
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    ' Refreshes the count label after each acquisition. The new row is not yet in
                    ' CHILD at this point; the Finally block refreshes the label again.
                    TotalPagecount()

                    ' A zero handle means acquisition failed or was cancelled. The Else branch
                    ' shows message A35 and ends the loop.
                    If m_imageid <> 0 Then

                        ScanPref(m_imageid)

                        'Passing selected Page/Document properties
                        If blnIsDocSelected = False Then
                            'Selected Page Properties
                            Dim selPage As DVImageViewer.DVViewer.PageDetails = arrSelectedInfo(arrSelectedInfo.Count - 1)
                            ' Deferred query over every CHILD row. It is re-evaluated on each
                            ' pass, so it sees pages added in earlier passes.
                            Dim agp_queryresult = From row In dsscan.Tables("CHILD")
                            With selPage
                                oPageInfo.DocId = .DocId
                                oPageInfo.OrderId = .OrderId
                                ' Only the first page of the session anchors on the selected page.
                                ' Later pages keep the insertion point moved at the end of the
                                ' previous pass.
                                If i = 0 Then l_dbInsertAfter = .OrderId
                            End With
                            ' A fresh page id above the viewer's current maximum. It also names
                            ' the page's folder, so each scanned file gets its own directory.
                            p = dvScan.GetMaxPageId + 1

                            ' This is the lowest ORDERID in the selected page's document above the
                            ' insertion point, which starts at the selected page and moves to each
                            ' page added in this session. The loop below keeps only the first
                            ' value. If there is none, the new page goes one above the insertion
                            ' point.
                            Dim result = From row In agp_queryresult Where row.Item("DOCID") = oPageInfo.DocId AndAlso CDbl(row.Item("ORDERID")) > l_dbInsertAfter Order By row.Item("ORDERID") Ascending Select row.Item("ORDERID")

                            ' Fallback when no higher ORDERID exists. For example, with the
                            ' selected page at 7 as the last page, the bound is 9 and the new page
                            ' gets 8.
                            l_dbSelectedPagePlace = l_dbInsertAfter + 2
                            For Each objOrderId As Object In result
                                l_dbSelectedPagePlace = CDbl(objOrderId)
                                Exit For
                            Next

                            ' The file name is always Etmpscan0. Uniqueness comes from the
                            ' per-page folder, for example strScanFolderName & "12\Etmpscan0.tif"
                            ' for page id 12.
                            strfilename = "Etmpscan0"
                            Directory.CreateDirectory(strScanFolderName & p)
                            strfilename = strScanFolderName & p & "\" & strfilename
                            ' Indexes 1 and 2 both produce LZW TIFF. icompression records 1 for
                            ' CCITT4 and 0 for LZW, and the JPEG, BMP and PNG cases leave its
                            ' previous value unchanged.
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0
                                    strfilename = strfilename + ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Case 1
                                    strfilename = strfilename + ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2
                                    strfilename = strfilename + ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3
                                    strfilename = strfilename + ".jpg"
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                Case 4
                                    strfilename = strfilename + ".bmp"
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                Case 5
                                    strfilename = strfilename + ".png"
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)
                            End Select

                            drinsert = dsscan.Tables("CHILD").NewRow()
                            drinsert("PAGEID") = p
                            drinsert("DOCID") = oPageInfo.DocId
                            ' The new page takes the midpoint between the insertion point and the
                            ' next ORDERID in its document. For example, a selected page at 3
                            ' followed by a page at 5 gives 4.
                            drinsert("ORDERID") = (l_dbInsertAfter + l_dbSelectedPagePlace) / 2
                            drinsert("FILENAME") = strfilename
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            dsscan.Tables("CHILD").Rows.Add(drinsert)
                            ' Moves the insertion point to the page just added. For example, with
                            ' the selected page at 3 and the next page at 5, successive pages get
                            ' 4, then 4.5, then 4.75, each placed after the last.
                            l_dbInsertAfter = (l_dbInsertAfter + l_dbSelectedPagePlace) / 2
                            i = i + 1

                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            Dim arrPageIds As New ArrayList
                            arrPageIds.Add(selPage.PageId)
                            ' Adds the page to the viewer with the same id, ORDERID and file as
                            ' the CHILD row, so the gallery and the table agree.
                            dvScan.AddPage(dvScan.GetDocument(oPageInfo.DocId), drinsert.Item("PAGEID"), oPageInfo.DocId, drinsert.Item("ORDERID"), drinsert.Item("FILENAME"))
                            ' Records the insert as an undo entry: the session PKID, the action
                            ' type, the scanner xml name built from dscounter, and the new page's
                            ' file and id.
                            drinsert = dtChanges.NewRow()
                            drinsert("PKID") = pkChangeid
                            drinsert("ACTIONID") = ActionId.RescanInsertPages
                            drinsert("VIEWMODE") = 0
                            drinsert("DSNAME") = "Scannerxml_" + CStr(dscounter) + ".xml"
                            drinsert("UNDOFLAG") = 0
                            drinsert("CURRENT_PAGENAME") = strfilename
                            drinsert("PAGEID") = p
                            drinsert("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rescanIns
                            dtChanges.Rows.Add(drinsert)
                        Else
                            'Selected Document Properties
                            Dim selDocInfo As DVImageViewer.DVViewer.DocDetails = arrSelectedInfo(0)
                            Dim agp_queryresult = From row In dsscan.Tables("CHILD")
                            With selDocInfo
                                oDocInfo.DocId = .DocId
                            End With
                            p = dvScan.GetMaxPageId + 1
                            ' Every ORDERID already in the chosen document. The query is
                            ' re-evaluated each pass, so each new page goes after the page added
                            ' before it.
                            Dim result = From row In agp_queryresult Where row.Item("DOCID") = oDocInfo.DocId Select row.Item("ORDERID")
                            Dim valDbl As Double
                            ' Appends after the document's last page. For example, ORDERIDs 1, 2
                            ' and 3 give 4, and the next scanned page then gets 5.
                            valDbl = result.Max + 1
                            strfilename = "Etmpscan0"
                            Directory.CreateDirectory(strScanFolderName & p)
                            strfilename = strScanFolderName & p & "\" & strfilename
                            Select Case cmbFileFormat.SelectedIndex
                                Case 0
                                    strfilename = strfilename + ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Case 1
                                    strfilename = strfilename + ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2
                                    strfilename = strfilename + ".tif"
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strfilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 3
                                    strfilename = strfilename + ".jpg"
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strfilename)
                                Case 4
                                    strfilename = strfilename + ".bmp"
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strfilename)
                                Case 5
                                    strfilename = strfilename + ".png"
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strfilename)
                            End Select


                            ' The same row layout as page mode, but with the appended ORDERID
                            ' rather than a midpoint.
                            drinsert = dsscan.Tables("CHILD").NewRow()
                            drinsert("PAGEID") = p
                            drinsert("DOCID") = oDocInfo.DocId
                            drinsert("ORDERID") = valDbl
                            drinsert("FILENAME") = strfilename
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            dsscan.Tables("CHILD").Rows.Add(drinsert)

                            Dim arrPageIds As New ArrayList
                            arrPageIds.Add(p)

                            dvScan.AddPage(dvScan.GetDocument(oDocInfo.DocId), p, oDocInfo.DocId, valDbl, strfilename)
                            i = i + 1
                            oGdPictureImaging.ReleaseGdPictureImage(m_imageid)
                            i = i + 1
                            ' Writes the same kind of undo entry as page mode, under the session
                            ' PKID.
                            drinsert = dtChanges.NewRow()
                            drinsert("PKID") = pkChangeid
                            drinsert("ACTIONID") = ActionId.RescanInsertPages
                            drinsert("VIEWMODE") = 0
                            drinsert("DSNAME") = "Scannerxml_" + CStr(dscounter) + ".xml"
                            drinsert("UNDOFLAG") = 0
                            drinsert("CURRENT_PAGENAME") = strfilename
                            drinsert("PAGEID") = p
                            drinsert("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rescanIns
                            dtChanges.Rows.Add(drinsert)

                        End If
                        ' A TWAIN state at or below source-enabled means no further transfer is
                        ' pending from this batch. The source is then closed and the user is asked
                        ' what to do next. A higher state keeps looping to pick up the next
                        ' pending image.
                        If oGdPictureImaging.TwainGetState <= TwainStatus.TWAIN_SOURCE_ENABLED Then
                            oGdPictureImaging.TwainCloseSource()
                            Dim frmdialog As New frmdialogscan(ireverse, blndonescanning)
                            Dim DSresult As DialogResult
                            ' The checks run in order, so if several flags are set, done wins over
                            ' reverse side, and reverse side wins over scan more. Closing the
                            ' dialog without OK counts as done.
                            DSresult = frmdialog.ShowDialog()
                            If DSresult = Windows.Forms.DialogResult.OK Then
                                If frmdialog.blnscanmore = True Then
                                    iscanaction = 1
                                End If
                                If frmdialog.blnreverseside = True Then
                                    iscanaction = 2
                                End If
                                If frmdialog.blndonescanning = True Then
                                    iscanaction = 3
                                End If
                            Else
                                iscanaction = 3
                            End If
                            If iscanaction <> 3 Then
                                blnresponse = True
                                ' Cycles the reverse-side state. Choosing reverse side resets it
                                ' to 1; otherwise 0 or 1 becomes 2, and 2 becomes 0.
                                If iscanaction = 2 Then
                                    ireverse = 1
                                Else
                                    If ireverse <= 1 Then
                                        ireverse = 2
                                    Else
                                        ireverse = 0
                                    End If
                                End If
                                ' Reopens the source for the next batch and reapplies the same
                                ' form settings as the first open. If the source cannot be opened,
                                ' message A35 is shown and the loop ends.
                                If (oGdPictureImaging.TwainOpenSource(Me.Handle, strDefaultScanner)) Then
                                    If (chkScanUI.Checked = False) Then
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
                                    If (blnApndFlg = True) Then
                                        If strsaveto.ToUpper(Cl_En).EndsWith("TIF") = True OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIFF") = True Then
                                            If cmbFileFormat.SelectedIndex = 0 Then
                                                oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
                                            End If
                                        End If
                                    Else
                                        If cmbFileFormat.SelectedIndex = 0 Then
                                            oGdPictureImaging.TwainSetPixelType(TwainPixelType.TWPT_BW)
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
                            ' More images are pending in the current transfer, so the loop
                            ' continues without showing the dialog.
                            blnresponse = True
                        End If
                    Else
                        XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                    End If
                Loop While blnresponse
                ' Stores the final page total and writes the dataset out once, after all pages of
                ' the session are in CHILD.
                ipagecnt = (From row In dsscan.Tables("CHILD") Select row).Count

                SerialiseDataset()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on success and on failure, so the TWAIN source is not left open. The gallery is
            ' then refilled at the focused document so the viewer shows the new pages.
            oGdPictureImaging.TwainCloseSource()
            dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.LastCompleteDoc, dvScan.GetFocusedDocInfo.DocId, -1)
            TotalPagecount()
        End Try

    End Sub

    ''' <summary>
    ''' Keeps toolbar state in step with the viewer focus. Paste and page-view buttons are updated
    ''' only while DockPanel1 is visible, and the apply-to-all button is relabelled for single or
    ''' multiple documents.
    ''' </summary>
    Private Sub dvScan_FocusChanged(e As DVImageViewer.DVViewer.FocusArg) Handles dvScan.FocusChanged
        Dim p As New ArrayList
        Try
            If Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                ' The paste state from the viewer drives the toolbar button, the popup button and
                ' the flag used elsewhere, so all three stay consistent.
                tbtnPaste.Enabled = e.PasteState
                blnPasteEnable = e.PasteState
                poptbtnPaste.Enabled = e.PasteState

                If e.FocusOn = DVImageViewer.DVViewer.SelectionOn.Document OrElse e.FocusOn = DVImageViewer.DVViewer.SelectionOn.Page Then
                    tbtnPageView.Enabled = True
                Else
                    tbtnPageView.Enabled = False
                End If
            End If

            ' Gallery focus skips the apply-to-all relabel and goes straight to the page count.
            If e.FocusOn = DVImageViewer.DVViewer.SelectionOn.Gallery Then GoTo getPageCount

            ' More than one selected document switches the button to its multi-document caption.
            ' The button is resized and moved horizontally, keeping its vertical position.
            If dvScan.GetSelectedDocInfo.Count > 1 Then
                btnApplyToAll.Text = My.Resources.Scanner_btnApplyToAll_Text
                btnApplyToAll.Width = 120
                btnApplyToAll.Location = New System.Drawing.Point(151, btnApplyToAll.Location.Y)
            Else
                btnApplyToAll.Text = My.Resources.Scanner_btnApplyToAll_Text1
                btnApplyToAll.Width = 91
                btnApplyToAll.Location = New System.Drawing.Point(171, btnApplyToAll.Location.Y)
            End If

getPageCount:
            TotalPagecount()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the CHILD row count with a singular label for exactly one page and the plural label
    ''' otherwise, so 0 reads with the plural label. Errors are logged rather than raised, so
    ''' callers inside Finally blocks are not interrupted.
    ''' </summary>
    Private Sub TotalPagecount()
        Try

            Dim totalpages As Integer
            totalpages = dsscan.Tables("CHILD").Rows.Count
            If totalpages = 1 Then
                tbstTotalPages.EditValue = dsscan.Tables("CHILD").Rows.Count & " " & My.Resources.App_Page
            Else
                tbstTotalPages.EditValue = dsscan.Tables("CHILD").Rows.Count & " " & My.Resources.clsGrid_Cap_PageCount
            End If
            tbstTotalPages.Refresh()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Any key that reaches this handler cancels a pending cut in the viewer, so a cut is only kept
    ''' if a paste follows without an intervening key press.
    ''' </summary>
    Private Sub GDPIc_scanner_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Try

            dvScan.RollbackCutOperation()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub


End Class
