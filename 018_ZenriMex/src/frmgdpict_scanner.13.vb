' Turns scanned documents into files when one of the three import buttons is clicked. Documents
' with no pages are dropped, profile rows are stamped, and each document's page images are read
' from the dsscan CHILD table in IMAGEINDEX order and written as one file in the scan folder. With
' blnApndFlg off, the files are then filed folder by folder through clsFile.Import and the form
' resets. With it on, the pages are merged into the existing file at strfladrs and the check-in
' dialog decides whether the form closes. The Finally block runs on every exit, including the many
' Exit Sub paths.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.ComponentModel
Imports GdPicture
Imports DevExpress.Utils
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports DVCommon.ModMain
Imports RecordManagement
Imports ProfileProperty.ProfileProperty

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared by all three import buttons, and sender sets the scope: btnSimImport and
    ''' btnBatImportSel work on the viewer's selected documents, btnBatImport on every MASTER row.
    ''' The buttons are disabled on entry, so each return path below must enable them again. The
    ''' reset paths after a finished import leave the button just used disabled.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimImport.Click, btnBatImportSel.Click, btnBatImport.Click
        Dim ext As String
        Dim iDocCnt As Integer
        Dim strfilenamepath As String
        Dim filename As String
        ' Collects the DOCID values to import. It is passed to ChkParameters, fillproperty and
        ' fillcontainer, and it filters the row sets for btnBatImportSel.
        Dim aCol As New ArrayList
        Dim ocrapp As String
        Dim intFileformat As Integer
        Dim dtFiledetails As DataTable
        Dim dtProperty As DataTable
        Dim rqryAllfiles As EnumerableRowCollection
        Dim rqryallDocs As EnumerableRowCollection
        ' Handle of the multipage TIFF that stays open across a document's pages. It is set on the
        ' first page and closed or saved after the last.
        Dim iTiffImageId As Integer
        ' Value returned by NewPDF when the current document's PDF is started.
        Dim iPdfId As Integer
        btnBatImport.Enabled = False
        btnSimImport.Enabled = False
        btnBatImportSel.Enabled = False
        ' Declared outside the Try so that Finally can dispose it whichever way the handler
        ' leaves.
        Dim pdfDoc As GdPicturePDF = Nothing
        Try
            WaitCursor()
            WaitDialogFrm(My.Resources.App_Preparing_Data, Nothing)
            ' Reset before any work. Only the append path near the end sets another value, and
            ' Finally puts -1 back.
            iScan_OCR_apnd = -1

            ' AcceptChanges drops rows marked Deleted and commits edits, so the queries below that
            ' read DOCID with Field(Of Integer) do not meet deleted rows.
            dsscan.Tables("CHILD").AcceptChanges()
            dsscan.Tables("MASTER").AcceptChanges()
            ' One GdPicturePDF object serves every document: NewPDF starts each file and
            ' CloseDocument ends it. The library license is set on it before any PDF call.
            pdfDoc = New GdPicturePDF
            pdfDoc.SetLicenseNumber("YOUR-GDPICTURE-LICENSE-KEY") ' for Melranex Version2.0
            ' The list holds DocDetails entries, as the casts below require. Documents that have
            ' no pages are removed from it before anything is written.
            Dim aselFiles As ArrayList = dvScan.GetSelectedDocInfo

            ' This reads as (sender Is btnBatImport) = False, so the branch serves the two
            ' selection-based buttons and the Else branch serves the full batch.
            If sender Is btnBatImport = False Then
                ' Walks the selection from the end, so removing the current entry from aselFiles
                ' does not shift entries not yet visited.
                For k As Integer = aselFiles.Count - 1 To 0 Step -1
                    Dim crntdoc As DVImageViewer.DVViewer.DocDetails = aselFiles(k)
                    ' A document counts as empty when no CHILD page row carries its DOCID. It is
                    ' then dropped from the selection, from MASTER and from the profile dataset.
                    Dim selchrows As EnumerableRowCollection(Of DataRow) = From r In dsscan.Tables("CHILD") Where r.Field(Of Integer)("DOCID") = crntdoc.DocId Select r
                    If selchrows.Count = 0 Then
                        aselFiles.Remove(crntdoc)
                        Dim selmasterrows As EnumerableRowCollection(Of DataRow) = From r In dsscan.Tables("MASTER") Where r.Field(Of Integer)("DOCID") = crntdoc.DocId Select r
                        If selmasterrows.Count > 0 Then
                            ' The LINQ query is deferred, so each index re-reads the table.
                            ' Counting down keeps the lower matches at their positions while
                            ' matched rows are being removed.
                            For m As Integer = selmasterrows.Count - 1 To 0 Step -1
                                Dim lr As DataRow = selmasterrows(m)
                                dsscan.Tables("MASTER").Rows.Remove(lr)
                            Next
                            dsscan.Tables("MASTER").AcceptChanges()
                            ' The dropped document's profile rows are removed from the dataset of
                            ' the mode the button belongs to: FILEDETAILS rows by ATTACH_ID and
                            ' PROPERTIES rows by SS_DOCUMENT_ID. SS_DOCUMENT_ID is read as Int64,
                            ' while DOCID is Integer.
                            If sender Is btnSimImport Then
                                Dim selficles As EnumerableRowCollection(Of DataRow) = From r In PropProfSim.dsFl_Prof.Tables("FILEDETAILS") Where r.Field(Of Integer)("ATTACH_ID") = crntdoc.DocId Select r
                                For af As Integer = selficles.Count - 1 To 0 Step -1
                                    Dim lr As DataRow = selficles(af)
                                    PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows.Remove(lr)
                                Next

                                Dim selProperty As EnumerableRowCollection(Of DataRow) = From r In PropProfSim.dsFl_Prof.Tables("PROPERTIES") Where r.Field(Of Int64)("SS_DOCUMENT_ID") = crntdoc.DocId Select r
                                For af As Integer = selProperty.Count - 1 To 0 Step -1
                                    PropProfSim.dsFl_Prof.Tables("PROPERTIES").Rows.Remove(selProperty(af))
                                Next
                                PropProfSim.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                                PropProfSim.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()

                                ' Nothing is left to import, so the buttons are enabled again and
                                ' the handler leaves. Finally still removes empty documents from
                                ' the viewer.
                                If dsscan.Tables("MASTER").Rows.Count = 0 Then
                                    btnBatImport.Enabled = True
                                    btnSimImport.Enabled = True
                                    btnBatImportSel.Enabled = True
                                    blnscanProf = True
                                    Exit Sub
                                End If
                            ElseIf sender Is btnBatImportSel Then
                                Dim selficles As EnumerableRowCollection(Of DataRow) = From r In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where r.Field(Of Integer)("ATTACH_ID") = crntdoc.DocId Select r
                                For af As Integer = selficles.Count - 1 To 0 Step -1
                                    Dim lr As DataRow = selficles(af)
                                    profpropbat.dsFl_Prof.Tables("FILEDETAILS").Rows.Remove(lr)
                                Next

                                Dim selProperty As EnumerableRowCollection(Of DataRow) = From r In profpropbat.dsFl_Prof.Tables("PROPERTIES") Where r.Field(Of Int64)("SS_DOCUMENT_ID") = crntdoc.DocId Select r
                                For af As Integer = selProperty.Count - 1 To 0 Step -1
                                    Dim lr As DataRow = selProperty(af)
                                    profpropbat.dsFl_Prof.Tables("PROPERTIES").Rows.Remove(lr)
                                Next
                                profpropbat.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                                profpropbat.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                ' Here the test is on the selection rather than on MASTER. With no
                                ' selected document left, empty documents are removed from the
                                ' viewer with blnscanProf True around the call. Finally then
                                ' repeats that removal with blnscanProf False.
                                If aselFiles.Count = 0 Then
                                    btnBatImport.Enabled = True
                                    btnSimImport.Enabled = True
                                    btnBatImportSel.Enabled = True
                                    blnscanProf = True
                                    dvScan.DeleteAllEmptyDocument()
                                    blnscanProf = False
                                    Exit Sub
                                End If
                            End If

                        End If
                    End If
                Next
            Else
                ' Full batch: every MASTER row is checked, walking backwards because rows are
                ' removed from the same table inside the loop. Only profpropbat is cleaned here,
                ' since only btnBatImport reaches this branch.
                For k As Integer = dsscan.Tables("MASTER").Rows.Count - 1 To 0 Step -1
                    Dim crntdoc As DataRow = dsscan.Tables("MASTER").Rows(k)
                    Dim selchrows As EnumerableRowCollection(Of DataRow) = From r In dsscan.Tables("CHILD") Where r.Field(Of Integer)("DOCID") = CInt(crntdoc.Item("DOCID")) Select r
                    If selchrows.Count = 0 Then
                        ' The DOCID is read before the row is removed, so the queries that run
                        ' after the removal do not depend on the removed row.
                        Dim strDocId As String = CStr(crntdoc.Item("DOCID"))
                        Dim selmasterrows As EnumerableRowCollection(Of DataRow) = From r In dsscan.Tables("MASTER") Where r.Field(Of Integer)("DOCID") = CInt(strDocId) Select r
                        If selmasterrows.Count > 0 Then
                            For m As Integer = selmasterrows.Count - 1 To 0 Step -1
                                Dim lr As DataRow = selmasterrows(m)
                                dsscan.Tables("MASTER").Rows.Remove(lr)
                            Next
                            dsscan.Tables("MASTER").AcceptChanges()

                            Dim selFiles As EnumerableRowCollection(Of DataRow) = From r In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where r.Field(Of Integer)("ATTACH_ID") = CInt(strDocId) Select r
                            For af As Integer = selFiles.Count - 1 To 0 Step -1
                                Dim lr As DataRow = selFiles(af)
                                profpropbat.dsFl_Prof.Tables("FILEDETAILS").Rows.Remove(lr)
                            Next

                            Dim selproperty As EnumerableRowCollection(Of DataRow) = From r In profpropbat.dsFl_Prof.Tables("PROPERTIES") Where r.Field(Of Int64)("SS_DOCUMENT_ID") = CInt(strDocId) Select r
                            For af As Integer = selproperty.Count - 1 To 0 Step -1
                                profpropbat.dsFl_Prof.Tables("PROPERTIES").Rows.Remove(selproperty(af))
                            Next
                            profpropbat.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                            profpropbat.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                        End If
                    End If
                Next
            End If

            ' Applies to all three buttons: when pruning left no document, the handler returns
            ' with the buttons enabled.
            If dsscan.Tables("MASTER").Rows.Count = 0 Then
                btnBatImport.Enabled = True
                btnSimImport.Enabled = True
                btnBatImportSel.Enabled = True
                blnscanProf = True
                Exit Sub
            End If
            ' Index 0 of rdgScanner selects the mode served by PropProfSim, cmbFileFormat and the
            ' Sim controls. Any other index uses profpropbat and the Bat controls. From here on,
            ' dtFiledetails and dtProperty point at the chosen dataset's tables.
            If rdgScanner.SelectedIndex = 0 Then
                '-----------------------------------------
                'Update scan profile data in filedetails table 
                '------------------------------------------------
                intFileformat = cmbFileFormat.SelectedIndex
                filename = RemoveUnreadablechrs(txtSimFlNm.Text)
                dtFiledetails = PropProfSim.dsFl_Prof.Tables("FILEDETAILS")
                dtProperty = PropProfSim.dsFl_Prof.Tables("PROPERTIES")
                Dim strfilename As String

                ' For each selected document, the NAME of its first FILEDETAILS row is taken. It
                ' goes to setFiledetailsprofiledata together with strfolderid and the section and
                ' description entered on the form.
                For Each crntdoc As DVImageViewer.DVViewer.DocDetails In aselFiles
                    For Each strFlNm As String In (From crow As DataRow In PropProfSim.dsFl_Prof.Tables("FILEDETAILS") _
                                                   Where crow.Field(Of Integer)("ATTACH_ID") = crntdoc.DocId _
                                                   Select crow.Item("NAME"))

                        strfilename = strFlNm
                        Exit For
                    Next
                    PropProfSim.setFiledetailsprofiledata(crntdoc.DocId, strfilename, strfolderid, lkpSimSection.EditValue, _
                                                txtSimDesc.EditValue, "", OCRProf.Default, "")
                Next
            Else
                intFileformat = cmbBatFileFormat.SelectedIndex
                dtFiledetails = profpropbat.dsFl_Prof.Tables("FILEDETAILS")
                dtProperty = profpropbat.dsFl_Prof.Tables("PROPERTIES")
                Dim strfilename As String
                For Each crntdoc As DVImageViewer.DVViewer.DocDetails In aselFiles
                    For Each strFlNm As String In (From crow As DataRow In profpropbat.dsFl_Prof.Tables("FILEDETAILS") _
                                 Where crow.Field(Of Integer)("ATTACH_ID") = crntdoc.DocId _
                                 Select crow.Item("NAME"))
                        strfilename = strFlNm
                        Exit For
                    Next
                    Dim strfolderids As String
                    ' When the focused batch-location node's PATH is the literal "DV", strfolderid
                    ' is stored as the document's target. Any other node stores its own PATH.
                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                        strfolderids = strfolderid
                    Else
                        strfolderids = trvBatLocation.FocusedNode("PATH")
                    End If
                    profpropbat.setFiledetailsprofiledata(crntdoc.DocId, strfilename, strfolderids, lkpBatSection.EditValue, txtBatDesc.EditValue, "", OCRProf.Default, "")

                Next
            End If
            ' A file format index of 0 selects CCITT Group 4 compression for TIFF output, and any
            ' other index selects LZW. Only the new-TIFF save below uses this value.
            Dim gdpictpdf As TiffCompression
            If intFileformat = 0 Then
                gdpictpdf = TiffCompression.TiffCompressionCCITT4
            Else
                gdpictpdf = TiffCompression.TiffCompressionLZW
            End If

            '----------------------------------------------------------------
            If blnApndFlg = False Then
                ' New files take their extension from getExtension. When appending, the output
                ' must match the existing file, so the extension comes from strfladrs uppercased;
                ' for example "a.tif" gives ".TIF".
                ext = getExtension()
            Else
                ext = IO.Path.GetExtension(strfladrs).ToUpper(Cl_En)
            End If

            ' Each button picks the rows to write: rqryAllfiles holds the pages, rqryallDocs the
            ' documents and aCol the DOCIDs. For btnSimImport the pages are ordered by IMAGEINDEX,
            ' and page view is switched to thumbnails first.
            If sender Is btnSimImport Then
                If tbtnPageView.Checked = True Then
                    tbtnPageView.Checked = False
                    tbtnThumbnail.Checked = True
                End If
                rqryAllfiles = From dr In dsscan.Tables("CHILD") Order By dr.Item("IMAGEINDEX")
                rqryallDocs = From dr In dsscan.Tables("MASTER")
                ' Distinct runs over the boxed DOCID values, and each one is unboxed into aCol as
                ' an Integer.
                Dim rqryDist = (From dr1 In dsscan.Tables("MASTER") Select dr1.Item("DOCID")).Distinct
                For Each val As Integer In rqryDist
                    aCol.Add(val)
                Next
                ' ChkParameters is skipped when appending to an existing file. A False result
                ' stops the import with the buttons enabled.
                If blnApndFlg = False Then
                    If ChkParameters(sender, aCol) = False Then
                        btnBatImport.Enabled = True
                        btnSimImport.Enabled = True
                        btnBatImportSel.Enabled = True
                        Exit Sub
                    End If
                End If
            ElseIf sender Is btnBatImport Then
                ' The full batch takes every page and document and always runs ChkParameters.
                rqryAllfiles = From dr In dsscan.Tables("CHILD")
                rqryallDocs = From dr In dsscan.Tables("MASTER")
                Dim rqryDist = (From dr1 In dsscan.Tables("MASTER") Select dr1.Item("DOCID")).Distinct
                For Each val As Integer In rqryDist
                    aCol.Add(val)
                Next
                If ChkParameters(sender, aCol) = False Then
                    btnBatImport.Enabled = True
                    btnSimImport.Enabled = True
                    btnBatImportSel.Enabled = True
                    Exit Sub
                End If
            ElseIf sender Is btnBatImportSel Then
                ' The New ArrayList is replaced at once: aDocId refers to the same list as
                ' aselFiles, which has already been pruned of empty documents.
                Dim aDocId As New ArrayList
                aDocId = aselFiles
                If aDocId.Count > 0 Then
                    For Each selDoc As DVImageViewer.DVViewer.DocDetails In aDocId
                        aCol.Add(selDoc.DocId)
                    Next
                    If ChkParameters(sender, aCol) = False Then
                        btnBatImport.Enabled = True
                        btnSimImport.Enabled = True
                        btnBatImportSel.Enabled = True
                        Exit Sub
                    End If
                    ' The row sets are limited to the selected DOCIDs. ArrayList.Contains compares
                    ' the boxed values with Equals, which matches because both sides are Integer.
                    rqryAllfiles = From dr In dsscan.Tables("CHILD") Where aCol.Contains(dr.Item("DOCID"))
                    rqryallDocs = From dr In dsscan.Tables("MASTER") Where aCol.Contains(dr.Item("DOCID"))
                Else
                    ' No selected document is left, so message A302 is shown and focus goes back
                    ' to the viewer.
                    XtraMessageBox.Show(Message("A302"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    dvScan.Focus()
                    btnBatImport.Enabled = True
                    btnSimImport.Enabled = True
                    btnBatImportSel.Enabled = True
                    Exit Sub
                End If
            End If

            ' Writes one output file per document. For each MASTER row, its FILEDETAILS rows get
            ' FILENAMEPATH = NAME plus the lowercase extension, and its pages are written under
            ' strScanFolderName; for example NAME "Scan_0007" with ".TIF" gives "Scan_0007.tif".
            For Each crow As DataRow In rqryallDocs
                Dim intpageCount As Integer = 0

                Dim imageIndex = CInt(crow("DOCID"))

                Dim params = From dr In rqryAllfiles Where dr("DOCID") = imageIndex Order By dr.Item("IMAGEINDEX")
                Dim docDets = From dr In dtFiledetails Where dr("ATTACH_ID") = imageIndex
                For Each row As DataRow In docDets
                    If sender Is btnSimImport Then
                        strfilenamepath = CStr(row.Item("NAME") & ext.ToLower(Cl_En))
                    Else
                        strfilenamepath = CStr(row.Item("NAME") & ext.ToLower(Cl_En))
                    End If

                    ' The path is only assigned inside this loop, so the save calls below use the
                    ' value left by the document's last FILEDETAILS row.
                    row.Item("FILENAMEPATH") = strfilenamepath
                    dtFiledetails.AcceptChanges()
                Next
                ' Pages of the current document are taken in IMAGEINDEX order. FILENAME is the
                ' image file that is loaded for each page.
                For Each r As DataRow In params
                    Dim strflname As String = CStr(r("FILENAME"))

                    ' Extension tests use ToUpper(Cl_En), so ".pdf" and ".PDF" take the same
                    ' branch. An extension other than PDF, TIF, TIFF, JPG, BMP or PNG writes
                    ' nothing for the page.
                    If ext.ToUpper(Cl_En) = ".PDF" Then
                        intpageCount += 1
                        ' The first page of each document starts a new PDF in pdfDoc, and later
                        ' pages are added to it.
                        If intpageCount = 1 Then
                            iPdfId = pdfDoc.NewPDF()

                        End If
                        ' Multipage write mode is switched off before loading, so the page is read
                        ' as a plain image. The TIFF branch switches it on.
                        oGdPictureImaging.TiffOpenMultiPageForWrite(False)
                        Dim docId As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strflname)

                        ' A zero handle skips the page. If adding a page fails, its image is
                        ' released and the rest of this document's pages are skipped, but the PDF
                        ' built so far is still saved below.
                        If docId Then
                            pdfDoc.AddImageFromGdPictureImage(docId, False, True)
                            If Not (pdfDoc.GetStat() = GdPictureStatus.OK) Then
                                oGdPictureImaging.ReleaseGdPictureImage(docId)
                                Exit For
                            End If
                        End If
                        oGdPictureImaging.ReleaseGdPictureImage(docId)
                    ElseIf ext.ToUpper(Cl_En) = ".TIF" Or ext.ToUpper(Cl_En) = ".TIFF" Then
                        intpageCount += 1
                        Dim tmpimgId As Integer
                        ' New TIFF: the first page's image becomes the multipage file and is saved
                        ' at once with the chosen compression. Later pages are appended to it and
                        ' their images released. The first image stays open until
                        ' TiffCloseMultiPageFile after the last page.
                        If blnApndFlg = False Then
                            oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                            tmpimgId = oGdPictureImaging.CreateGdPictureImageFromFile(strflname)
                            If tmpimgId Then
                                If intpageCount = 1 Then
                                    iTiffImageId = tmpimgId
                                    oGdPictureImaging.TiffSaveAsMultiPageFile(iTiffImageId, strScanFolderName & strfilenamepath, gdpictpdf)
                                Else
                                    oGdPictureImaging.TiffAddToMultiPageFile(iTiffImageId, tmpimgId)
                                    oGdPictureImaging.ReleaseGdPictureImage(tmpimgId)
                                End If
                            Else
                                ' A page that cannot be loaded shows message A303, and the loop
                                ' goes on with the next page.
                                XtraMessageBox.Show(Message("A303"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            ' Appending: the existing file at strfladrs is opened as a multipage
                            ' image once, on the first page. Each new page is appended to it, and
                            ' the file is written back after the loop.
                            If intpageCount = 1 Then
                                iTiffImageId = oGdPictureImaging.TiffCreateMultiPageFromFile(strfladrs)
                            End If
                            If iTiffImageId Then
                                tmpimgId = oGdPictureImaging.CreateGdPictureImageFromFile(strflname)
                                oGdPictureImaging.TiffAppendPageFromGdPictureImage(iTiffImageId, tmpimgId)
                                oGdPictureImaging.ReleaseGdPictureImage(tmpimgId)
                            Else
                                XtraMessageBox.Show(Message("A303"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    ElseIf ext.ToUpper(Cl_En) = ".JPG" Then
                        ' Single-image formats load each page, save it under the document's path
                        ' and release it at once. intpageCount goes back to 0 because no file
                        ' stays open between pages.
                        Dim jpgDocId As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strflname)
                        oGdPictureImaging.SaveAsJPEG(jpgDocId, strScanFolderName & strfilenamepath)
                        intpageCount = 0
                        oGdPictureImaging.ReleaseGdPictureImage(jpgDocId)
                    ElseIf ext.ToUpper(Cl_En) = ".BMP" Then
                        Dim bmpDocId As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strflname)
                        oGdPictureImaging.SaveAsBMP(bmpDocId, strScanFolderName & strfilenamepath)
                        intpageCount = 0
                        oGdPictureImaging.ReleaseGdPictureImage(bmpDocId)
                    ElseIf ext.ToUpper(Cl_En) = ".PNG" Then
                        Dim pngDocId As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strflname)
                        oGdPictureImaging.SaveAsPNG(pngDocId, strScanFolderName & strfilenamepath)
                        intpageCount = 0
                        oGdPictureImaging.ReleaseGdPictureImage(pngDocId)
                    End If
                Next
                ' After the last page the open file is finished. The PDF gets its creator, is
                ' saved under the document's path and is closed, so pdfDoc can start the next
                ' document with NewPDF. DoEvents lets the form repaint around the save.
                If ext.ToUpper(Cl_En) = ".PDF" Then
                    Application.DoEvents()
                    pdfDoc.SetCreator("Melranex")
                    pdfDoc.SaveToFile(strScanFolderName & strfilenamepath)
                    pdfDoc.CloseDocument()
                    intpageCount = 0
                    Application.DoEvents()
                    oGdPictureImaging.ReleaseGdPictureImage(iPdfId)
                ElseIf ext.ToUpper(Cl_En) = ".TIF" Or ext.ToUpper(Cl_En) = ".TIFF" Then
                    ' A new TIFF is closed, which completes the file written since its first page.
                    ' An appended TIFF is saved back to strfladrs with the compression it already
                    ' had, read by GetTiffCompression.
                    If blnApndFlg = False Then
                        Application.DoEvents()
                        oGdPictureImaging.TiffCloseMultiPageFile(iTiffImageId)
                        oGdPictureImaging.ReleaseGdPictureImage(iTiffImageId)
                    Else
                        oGdPictureImaging.TiffSaveMultiPageToFile(iTiffImageId, strfladrs, oGdPictureImaging.GetTiffCompression(iTiffImageId))
                        oGdPictureImaging.ReleaseGdPictureImage(iTiffImageId)
                    End If
                    intpageCount = 0
                End If
                iDocCnt += 1
            Next
            ' Filing path for newly written files: everything up to the Exit Sub below files the
            ' documents into repository folders. The append path continues after this block
            ' instead.
            If blnApndFlg = False Then
                ' The filing counts as done unless clsFile.Import clears the flag (a target folder gone).
                blnStatusScan = True
                ' clsFile.blncloseProgressBar is set before the import. dsFile is rebuilt from
                ' Schema_dataset, so it starts empty for the folder query and the fill calls
                ' below.
                clsFile.blncloseProgressBar = True
                Dim clsFl As New clsFile(Nothing, Nothing)
                dsFile = Schema_dataset()
                If rdgScanner.SelectedIndex = 0 Then

                    ' The target folder's row goes into dsFile's DESTINATIONFOLDER table. Only the
                    ' last path segment of strfolderid is used as FOLDERID, so "A\B\F12" gives
                    ' "F12", and single quotes are doubled for the SQL literal.
                    objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID, AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & System.IO.Path.GetFileName(strfolderid).Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")
                    ' In the simple mode, fillproperty and fillcontainer get an empty folder name,
                    ' False and aCol. The batch loops pass the folder name instead, with True only
                    ' for btnBatImportSel.
                    fillproperty("", False, aCol)
                    fillcontainer("", False, aCol)
                    blnScan = True
                    ' The wait dialog is closed and the cursor restored before clsFile.Import
                    ' runs. EditHashTable then receives the folder's last path segment.
                    WaitDialogFormClose(False)
                    DefaultCursorSB()
                    clsFile.Import()
                    EditHashTable(System.IO.Path.GetFileName(strfolderid), True)
                    ' When the target is the folder focused in the main explorer tree, blnfillPage
                    ' is set. A target containing a backslash is compared by its last segment, and
                    ' one without a backslash is compared whole.
                    If strfolderid.Contains("\") Then
                        If System.IO.Path.GetFileName(strfolderid) = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")) Then
                            blnfillPage = True
                        End If
                    Else
                        If strfolderid = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")) Then
                            blnfillPage = True
                        End If
                    End If
                Else
                    '---------First Touch Import begin -----------
                    '------------------------------------------------------------------
                    'Implement the functionality of import all to a single location--'
                    '------------------------------------------------------------------
                    Dim dvdtFolderids As Object
                    ' The batch mode files per target folder, using the distinct ATTACH_NMBR
                    ' values of the FILEDETAILS rows. btnBatImport takes all rows, and
                    ' btnBatImportSel only the rows of aCol's documents. Each value is one folder
                    ' path with its own DESTINATIONFOLDER query, fill and import.
                    If sender Is (btnBatImport) Then
                        dvdtFolderids = (From dr In dtFiledetails Select dr.Item("ATTACH_NMBR")).Distinct
                    ElseIf sender Is (btnBatImportSel) Then
                        dvdtFolderids = (From dr In dtFiledetails Where (aCol.Contains(dr.Item("ATTACH_ID"))) Select dr.Item("ATTACH_NMBR")).Distinct
                    End If
                    If sender Is btnBatImportSel Then
                        For Each srow As String In dvdtFolderids
                            Dim ffoldername As String = srow
                            objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & System.IO.Path.GetFileName(ffoldername).Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")
                            fillproperty(ffoldername, True, aCol)
                            fillcontainer(ffoldername, True, aCol)
                            blnScan = True
                            WaitDialogFormClose(False)
                            DefaultCursorSB()
                            clsFile.Import()
                            EditHashTable(System.IO.Path.GetFileName(ffoldername), True)

                            If ffoldername.Contains("\") Then
                                If System.IO.Path.GetFileName(ffoldername) = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")) Then
                                    blnfillPage = True
                                End If
                            Else
                                If ffoldername = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")) Then
                                    blnfillPage = True
                                End If
                            End If
                            ' After a successful import every dsFile table is emptied, so the next
                            ' folder's rows are not imported again. When blnStatusScan has been
                            ' cleared the rows stay.
                            If blnStatusScan Then
                                For Each dt As DataTable In dsFile.Tables
                                    dt.Rows.Clear()
                                Next
                            End If
                        Next
                    Else
                        ' Same steps as the loop above, with False passed to fillproperty and
                        ' fillcontainer for the full batch.
                        For Each srow As String In dvdtFolderids
                            Dim ffoldername As String = srow
                            objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & System.IO.Path.GetFileName(ffoldername).Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")
                            fillproperty(ffoldername, False, aCol)
                            fillcontainer(ffoldername, False, aCol)
                            blnScan = True
                            WaitDialogFormClose(False)
                            DefaultCursorSB()
                            clsFile.Import()
                            EditHashTable(System.IO.Path.GetFileName(ffoldername), True)

                            If ffoldername.Contains("\") Then
                                If System.IO.Path.GetFileName(ffoldername) = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")) Then
                                    blnfillPage = True
                                End If
                            Else
                                If ffoldername = System.IO.Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")) Then
                                    blnfillPage = True
                                End If
                            End If
                            If blnStatusScan Then
                                For Each dt As DataTable In dsFile.Tables
                                    dt.Rows.Clear()
                                Next
                            End If
                        Next
                    End If
                End If
                ' The file name counter moves on only when blnStatusScan is still True after all
                ' imports. Otherwise the Else below returns with the buttons enabled.
                blnScan = False
                If blnStatusScan Then
                    ' LastUpdatedID takes clsFile.strMaxFileID from the import.
                    LastUpdatedID = clsFile.strMaxFileID
                    blnscanProf = False
                    ' Without custom names the counter restarts at 1. Unless blnsetflnm is set,
                    ' the current mode's scan setting row goes to setFilename_afterscan. When both
                    ' setting lookups hold the same value, the other mode's row gets the same
                    ' call.
                    If blncustomname = False Then
                        iflnmcntr = 1
                        If blnsetflnm = False Then
                            Dim selsystemsetrow As DataRow

                            If rdgScanner.SelectedIndex = 0 Then
                                selsystemsetrow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                                setFilename_afterscan(selsystemsetrow, "Simple")
                                If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                                    selsystemsetrow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                                    blnsetflnm = False
                                    setFilename_afterscan(selsystemsetrow, "Batch")
                                End If
                                ' Every scan setting row not marked Deleted gets FILE_NAME_COUNTER
                                ' = iflnmcntr + iDocucnt, and iflnmcntr advances by the same
                                ' amount. For example, iflnmcntr 1 and iDocucnt 4 store 5 and
                                ' leave iflnmcntr at 5.
                                Dim selfilecntrows As Object = (From crow As DataRow In dsScan_Setting.Tables(0) _
                                                                Where crow.RowState <> DataRowState.Deleted)
                                For Each row As DataRow In selfilecntrows
                                    row("FILE_NAME_COUNTER") = iflnmcntr + iDocucnt
                                Next
                                iflnmcntr = iflnmcntr + iDocucnt
                            Else
                                selsystemsetrow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                                setFilename_afterscan(selsystemsetrow, "Batch")
                                If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                                    selsystemsetrow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                                    blnsetflnm = False
                                    setFilename_afterscan(selsystemsetrow, "Simple")
                                End If
                                Dim selfilecntrows As Object = (From crow As DataRow In dsScan_Setting.Tables(0) _
                                                                Where crow.RowState <> DataRowState.Deleted)
                                For Each row As DataRow In selfilecntrows
                                    row("FILE_NAME_COUNTER") = iflnmcntr + iDocucnt
                                Next
                                iflnmcntr = iflnmcntr + iDocucnt
                            End If
                        End If
                    Else
                        ' With custom names the counter only moves when iprefix is 2 or isuffix is
                        ' 1. The new value is first written to SCAN_SETTING for the current
                        ' setting id; in the batch mode this happens only when blnsetflnm is
                        ' False.
                        If iprefix = 2 OrElse isuffix = 1 Then
                            If rdgScanner.SelectedIndex = 1 Then
                                If blnsetflnm = False Then
                                    ' The + operator binds tighter than &, so the sum is computed
                                    ' before it is joined into the SQL text; for example 3 + 2
                                    ' gives FILE_NAME_COUNTER=5.
                                    objDB.cmdExecuteNonQuery("UPDATE SCAN_SETTING SET FILE_NAME_COUNTER=" & iflnmcntr + iDocucnt & "WHERE SCAN_SETTING_ID='" & Convert.ToString(lkpBatScanSettings.EditValue).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                End If
                            Else
                                objDB.cmdExecuteNonQuery("UPDATE SCAN_SETTING SET FILE_NAME_COUNTER=" & iflnmcntr + iDocucnt & "WHERE SCAN_SETTING_ID='" & Convert.ToString(lkpSimScanSettings.EditValue).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            End If
                            ' The local setting rows are then updated as in the branch above, but
                            ' iflnmcntr is not reset to 1 first.
                            If blnsetflnm = False Then
                                If rdgScanner.SelectedIndex = 0 Then
                                    Dim selsystemsetrow As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                                    setFilename_afterscan(selsystemsetrow, "Simple")
                                    If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                                        selsystemsetrow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                                        blnsetflnm = False
                                        setFilename_afterscan(selsystemsetrow, "Batch")
                                    End If
                                    Dim selfilecntrows As Object = (From crow As DataRow In dsScan_Setting.Tables(0) _
                                                                    Where crow.RowState <> DataRowState.Deleted)
                                    For Each row As DataRow In selfilecntrows
                                        row("FILE_NAME_COUNTER") = iflnmcntr + iDocucnt
                                    Next
                                    iflnmcntr = iflnmcntr + iDocucnt
                                Else
                                    Dim selsystemsetrow As DataRow = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                                    setFilename_afterscan(selsystemsetrow, "Batch")
                                    If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                                        selsystemsetrow = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                                        blnsetflnm = False
                                        setFilename_afterscan(selsystemsetrow, "Simple")
                                    End If
                                    Dim selfilecntrows As Object = (From crow As DataRow In dsScan_Setting.Tables(0) _
                                                                    Where crow.RowState <> DataRowState.Deleted)
                                    For Each row As DataRow In selfilecntrows
                                        row("FILE_NAME_COUNTER") = iflnmcntr + iDocucnt
                                    Next
                                    iflnmcntr = iflnmcntr + iDocucnt
                                End If
                            End If
                        End If
                    End If
                    ' Every import except btnBatImportSel clears the whole scan session: viewer
                    ' thumbnails, the MASTER and CHILD tables, dtChild, dtMaster and the profile
                    ' tables of the mode used. It then reloads lookups for strfolderid and returns
                    ' the form to its scan-ready state.
                    blnscanProf = True
                    If sender IsNot btnBatImportSel Then
                        Application.DoEvents()
                        blnscanProf = False
                        dvScan.ReleaseThumnailMemory()
                        ' Both the dsscan tables and dtChild and dtMaster are cleared before
                        ' FillGallery redraws the viewer, which is now empty.
                        dsscan.Tables("CHILD").Rows.Clear()
                        dsscan.Tables("MASTER").Rows.Clear()
                        dtChild.Rows.Clear()
                        dtMaster.Rows.Clear()
                        dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.Last, -1, -1)
                        If sender Is btnBatImport Or sender Is btnBatImportSel Then
                            profpropbat.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                            profpropbat.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                            profpropbat.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                            profpropbat.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                            txtBatDesc.Text = ""
                            ' The batch tree focus and lookup data are reset to strfolderid, and
                            ' the profile grid becomes editable again.
                            setTreeFocusNode(strfolderid)
                            profpropbat.GetLookupData(strfolderid, False, False)
                            profpropbat.AllowEdit = True
                        ElseIf sender Is btnSimImport Then
                            PropProfSim.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                            PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                            PropProfSim.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                            PropProfSim.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()

                            PropProfSim.GetLookupData(strfolderid, False, False)
                            PropProfSim.AllowEdit = True
                        End If
                        If sender Is btnSimImport Then
                            txtSimDesc.Text = ""
                            PropProfSim.GetLookupData(strfolderid, False, False)
                        End If
                        ' When page view is on it falls back to thumbnails, since the document on
                        ' show has been removed.
                        If tbtnPageView.Checked = True Then
                            If sender Is btnBatImport Or sender Is btnSimImport Then
                                tbtnPageView.Checked = False
                                tbtnThumbnail.Checked = True
                            ElseIf sender Is btnBatImportSel Then
                                If tbtnNextDoc.Enabled = True Then
                                    NextDoc(False)
                                ElseIf tbtnPrevDoc.Enabled = True Then
                                    PrevDoc(False)
                                Else
                                    tbtnPageView.Checked = False
                                    tbtnThumbnail.Checked = True
                                End If

                            End If
                        End If
                        blnscanProf = True
                        ' The scan counters go back to 0 and dsFile loses its tables. The scan and
                        ' close buttons get their resource texts and the "SCAN" and "CLOSE" tags
                        ' again.
                        ipagecnt = 0
                        iDocucnt = 0
                        ireverse = 0
                        tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                        btnFileDocs.Enabled = False
                        dsFile.Tables.Clear()
                        clsFl = Nothing
                        blndonescanning = False
                        Enable_DisableAll(1)
                        blnscanProf = True

                        btnScan.Text = My.Resources.Scanner_btnScan_Text1
                        btnClose.Text = My.Resources.Scanner_btnClose_Text1
                        btnScan.Tag = "SCAN"
                        btnClose.Tag = "CLOSE"
                        btnScan.Enabled = True
                        ' The button just used stays disabled. For btnSimImport the viewer is also
                        ' made writable again.
                        If sender Is btnSimImport Then
                            btnSimImport.Enabled = False
                            dvScan.SetReadOnly = False
                        ElseIf sender Is btnBatImport Then
                            btnBatImport.Enabled = False
                        End If
                        Application.DoEvents()
                        blnscanstart = False
                        enable_disable_Ribbon(0)
                        tbtnUndo.Enabled = False
                        tbtnReset.Enabled = False
                        ' editXml stores the scan setting id, whether the mode's scanner UI box is
                        ' checked (under WIA) and the scan type index for the next session.
                        If rdgScanner.SelectedIndex = 0 Then
                            editXml("ScanSettingID", lkpSimScanSettings.EditValue, False)
                            If chkScanUI.Checked Then
                                editXml("WIA", "True", False)
                            Else
                                editXml("WIA", "False", False)
                            End If
                        Else
                            editXml("ScanSettingID", lkpBatScanSettings.EditValue, False)
                            If chkBatUI.Checked Then
                                editXml("WIA", "True", False)
                            Else
                                editXml("WIA", "False", False)
                            End If
                        End If
                        editXml("ScanType", rdgScanner.SelectedIndex.ToString, False)
                        DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    Else
                        ' btnBatImportSel removes only the documents it filed. Each one is deleted
                        ' from the viewer with blnscanProf True during the call. Its FILEDETAILS
                        ' and PROPERTIES rows are then removed, walking backwards because the
                        ' deferred queries shrink as rows go.
                        Dim aDocId As New ArrayList
                        aDocId = aselFiles
                        blnscanProf = False
                        For k As Integer = aDocId.Count - 1 To 0 Step -1
                            Dim crntdoc As DVImageViewer.DVViewer.DocDetails = aDocId(k)
                            Dim iSelDocId = crntdoc.DocId
                            blnscanProf = True
                            dvScan.DeleteDocument(iSelDocId)
                            blnscanProf = False
                            ' Rows in Deleted state are filtered out first, because Field cannot
                            ' read the current value of a deleted row.
                            Dim selficles As EnumerableRowCollection(Of DataRow) = From crow As DataRow In dtFiledetails Where crow.RowState <> DataRowState.Deleted AndAlso crow.Field(Of Integer)("ATTACH_ID") = iSelDocId Select crow
                            For i As Int16 = selficles.Count - 1 To 0 Step -1
                                dtFiledetails.Rows.Remove(selficles(i))
                            Next
                            Dim selproperty As EnumerableRowCollection(Of DataRow) = From crow As DataRow In dtProperty Where crow.RowState <> DataRowState.Deleted AndAlso crow.Field(Of Int64)("SS_DOCUMENT_ID") = iSelDocId Select crow
                            If selproperty IsNot Nothing Then
                                For i As Int16 = selproperty.Count - 1 To 0 Step -1
                                    dtProperty.Rows.Remove(selproperty(i))
                                Next
                            End If
                        Next
                        dtProperty.AcceptChanges()
                        dtFiledetails.AcceptChanges()
                        ' In page view the viewer moves to the next document, or else the previous
                        ' one, with blnscanProf True during the move. With neither available it
                        ' falls back to thumbnails.
                        If tbtnPageView.Checked = True Then
                            If sender Is btnBatImport Or sender Is btnSimImport Then
                                tbtnPageView.Checked = False
                                tbtnThumbnail.Checked = True
                            ElseIf sender Is btnBatImportSel Then
                                iDocCnt = dsscan.Tables("MASTER").Rows.Count
                                If tbtnNextDoc.Enabled = True Then
                                    blnscanProf = True
                                    NextDoc(False)
                                    blnscanProf = False
                                ElseIf tbtnPrevDoc.Enabled = True Then
                                    blnscanProf = True
                                    PrevDoc(False)
                                    blnscanProf = False
                                Else
                                    tbtnPageView.Checked = False
                                    tbtnThumbnail.Checked = True
                                End If
                            End If
                        End If
                        ' If removing the selection emptied the session, the same full reset as
                        ' above runs, and GdViewer1 is also cleared.
                        If dsscan.Tables("MASTER").Rows.Count = 0 Then
                            dsscan.Tables("CHILD").Rows.Clear()
                            dsscan.Tables("MASTER").Rows.Clear()

                            dvScan.ReleaseThumnailMemory()
                            dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.Last, -1, -1)
                            If sender Is btnBatImport Or sender Is btnBatImportSel Then
                                profpropbat.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                                profpropbat.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                                profpropbat.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                                profpropbat.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                txtBatDesc.Text = ""
                                setTreeFocusNode(strfolderid)
                                profpropbat.GetLookupData(strfolderid, False, False)
                                profpropbat.AllowEdit = True
                            ElseIf sender Is btnSimImport Then
                                PropProfSim.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                                PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                                PropProfSim.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                                PropProfSim.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()

                                PropProfSim.GetLookupData(strfolderid, False, False)
                                PropProfSim.AllowEdit = True
                            End If
                            ipagecnt = 0
                            iDocucnt = 0
                            tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                            ireverse = 0
                            btnFileDocs.Enabled = False
                            dsFile.Tables.Clear()
                            clsFl = Nothing
                            blndonescanning = False
                            Enable_DisableAll(1)
                            blnscanProf = True

                            btnScan.Text = My.Resources.Scanner_btnScan_Text1
                            btnScan.Tag = "SCAN"

                            btnScan.Enabled = True
                            btnClose.Text = My.Resources.Scanner_btnClose_Text1
                            btnClose.Tag = "CLOSE"
                            If sender Is btnSimImport Then
                                btnSimImport.Enabled = False
                            ElseIf sender Is btnBatImport Then
                                btnBatImport.Enabled = False
                            End If
                            DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                            DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                            GdViewer1.Clear()
                            dvScan.SetReadOnly = False
                            blnscanstart = False
                            enable_disable_Ribbon(0)
                            tbtnUndo.Enabled = False
                            tbtnReset.Enabled = False
                            If rdgScanner.SelectedIndex = 0 Then
                                editXml("ScanSettingID", lkpSimScanSettings.EditValue, False)
                                If chkScanUI.Checked Then
                                    editXml("WIA", "True", False)
                                Else
                                    editXml("WIA", "False", False)
                                End If
                            Else
                                editXml("ScanSettingID", lkpBatScanSettings.EditValue, False)
                                If chkBatUI.Checked Then
                                    editXml("WIA", "True", False)
                                Else
                                    editXml("WIA", "False", False)
                                End If
                            End If
                            editXml("ScanType", rdgScanner.SelectedIndex.ToString, False)
                        Else
                            ' Documents remain in the session, so both batch import buttons are
                            ' enabled again for them.
                            blnscanProf = True
                            If sender Is btnBatImportSel Then
                                btnBatImportSel.Enabled = True
                                btnBatImport.Enabled = True
                            End If
                        End If
                    End If
                    ' The filing path ends here, and Finally still runs its cleanup.
                    Exit Sub
                Else
                    ' The import cleared blnStatusScan. The buttons are enabled again and nothing
                    ' is reset, so the scanned documents stay in the form.
                    blnscanProf = True
                    btnBatImport.Enabled = True
                    btnSimImport.Enabled = True
                    btnBatImportSel.Enabled = True
                    Me.Focus()
                    Exit Sub
                End If
            End If
            '----------PDF and TIFF file revision-------------

            If strfladrs.ToUpper(Cl_En).EndsWith("PDF") Then
                ' Appending into an existing PDF requires at least one page. The main form's PDF
                ' editor supplies its document's creator and takes in the pages of the PDF just
                ' written, found from the first FILEDETAILS row's FILENAMEPATH. It then saves over
                ' strfladrs and is reset with New.
                Dim idocpagecnt As Integer = dsscan.Tables("CHILD").Rows.Count
                If idocpagecnt < 1 Then
                    btnBatImport.Enabled = True
                    btnSimImport.Enabled = True
                    btnBatImportSel.Enabled = True
                    Exit Sub
                End If

                ocrapp = objMain.AxVSPDFEditmain.getCreator
                ' The page range runs from 0 to the CHILD row count, so 3 pages give "0-3".
                Dim pgrng As String = "0-" + idocpagecnt.ToString
                objMain.AxVSPDFEditmain.insertPagesFromPDF(strScanFolderName + dtFiledetails.Rows(0)("FILENAMEPATH").ToString, "", pgrng, 2)
                objMain.AxVSPDFEditmain.SaveEx(strfladrs, 1)
                objMain.AxVSPDFEditmain.[New]()
            Else
                ' A non-PDF append leaves ocrapp as an empty string, not Nothing.
                ocrapp = ""
            End If

            ' iScan_OCR_apnd is 0 when chkOCR is off. With chkOCR on, it is 1 if the creator
            ' contains the marker tested on the next line, and 8 otherwise. Because a non-PDF
            ' append sets ocrapp to "", the outer Else is reached only when getCreator returns
            ' Nothing.
            If Not ocrapp Is Nothing Then
                If ocrapp.ToUpper(Cl_En).Contains("EZOCR") = True Then
                    If chkOCR.Checked = True Then
                        iScan_OCR_apnd = 1
                    Else
                        iScan_OCR_apnd = 0
                    End If
                Else
                    If chkOCR.Checked = True Then
                        iScan_OCR_apnd = 8
                    Else ' PDF and TIFF OCR is not Configured
                        iScan_OCR_apnd = 0
                    End If
                End If
            Else
                If chkOCR.Checked = True Then
                    iScan_OCR_apnd = 8
                Else ' PDF and TIFF OCR is not Configured
                    iScan_OCR_apnd = 0
                End If
            End If

            ' The check-in dialog opens for strfolderid with the subfolder option forced off.
            ' iScan_OCR_apnd keeps its value only while the dialog runs, because Finally resets
            ' it.
            WaitDialogFormClose(False)
            DefaultCursorSB()
            Dim frmcheckin_cont As New frmCheckin_new(strfolderid, frmCheckin_new.OpenMode.other, "", "")
            frmcheckin_cont.ChkSubFolders.Checked = False
            frmcheckin_cont.ChkSubFolders.Enabled = False
            ' On OK the properties are saved, the session is cleared, the settings are stored,
            ' LastUpdatedID is set to strfolderid and append mode ends before the form closes. Any
            ' other result enables the buttons and keeps the form open.
            If frmcheckin_cont.ShowDialog() = DialogResult.OK Then
                PropProfSim.save_Property()
                dsscan.Tables("CHILD").Rows.Clear()
                dsscan.Tables("MASTER").Rows.Clear()
                iScan_OCR_apnd = -1
                ipagecnt = 0
                iDocucnt = 0
                If rdgScanner.SelectedIndex = 0 Then
                    editXml("ScanSettingID", lkpSimScanSettings.EditValue, False)
                    If chkScanUI.Checked Then
                        editXml("WIA", "True", False)
                    Else
                        editXml("WIA", "False", False)
                    End If
                Else
                    editXml("ScanSettingID", lkpBatScanSettings.EditValue, False)
                    If chkBatUI.Checked Then
                        editXml("WIA", "True", False)
                    Else
                        editXml("WIA", "False", False)
                    End If
                End If
                LastUpdatedID = strfolderid
                editXml("ScanType", rdgScanner.SelectedIndex.ToString, False)
                blnApndFlg = False
                dvScan.ReleaseThumnailMemory()
                Me.Close()
            Else
                btnBatImport.Enabled = True
                btnSimImport.Enabled = True
                btnBatImportSel.Enabled = True
                Exit Sub
            End If
        Catch ex As Exception
            ' Errors are logged in full and shown only when show_error is set. The import
            ' buttons are enabled again, as on the other ways out.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            btnBatImport.Enabled = True
            btnSimImport.Enabled = True
            btnBatImportSel.Enabled = True
        Finally
            ' Runs on every exit, early returns included. The wait dialog and cursor are reset,
            ' and empty documents are removed from the viewer with blnscanProf False during the
            ' call and True after. iScan_OCR_apnd returns to -1 and pdfDoc is disposed.
            WaitDialogFormClose(False)
            DefaultCursorSB()
            blnscanProf = False
            dvScan.DeleteAllEmptyDocument()
            blnscanProf = True
            DefaultCursorSB()
            iScan_OCR_apnd = -1
            If pdfDoc IsNot Nothing Then pdfDoc.Dispose()
        End Try
    End Sub

End Class
