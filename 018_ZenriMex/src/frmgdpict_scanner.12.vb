' Moves the scanner form's viewer to the next document, refreshes its preview, counters and
' profile fields, and merges each document's scanned pages into one output file. NextDoc1 and
' NextDoc run the same steps. NextDoc can first move the document position back, and it always
' resets trackers first. Both free the GdPicture image held in Main_image_id before loading the
' focused page into it. save_2 picks the MASTER and CHILD rows to save according to the import
' button that sent the call. It records each document's output name in the profile's FILEDETAILS
' table, then merges the page files into a multipage TIFF and, for a PDF target, turns that TIFF
' into a PDF.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports GdPicture
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraTreeList
Imports DVCommon
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Steps the viewer one position forward and rebuilds the document caption, page caption,
    ''' preview image and, when the profile panel is open, the profile fields from the newly focused
    ''' document.
    ''' </summary>
    Private Sub NextDoc1()
        Dim iCrntDocId, iCrntDocCount As Integer
        Dim objDocInfoNext As DVImageViewer.DVViewer.DocDetails
        Try
            Me.dvScan.MovePosition(DVImageViewer.DVViewer.MoveTo.[Next]) ' Move to next Doc
            iCrntDocId = Me.dvScan.GetFocusedDocInfo.DocId
            ' iCrntDoc is the 1-based position used in the caption, found from the focused
            ' document's id rather than from the viewer position.
            iCrntDoc = CurrentDocIndx(iCrntDocId)
            iCrntDocCount = dsscan.Tables("MASTER").Rows.Count
            ' With the focused document at index 3 and 7 rows in MASTER, the caption becomes the
            ' resource text followed by " 3/7".
            bstDoc.Caption = My.Resources.Scanner_bstDoc_Caption + " " + iCrntDoc.ToString + "/" + iCrntDocCount.ToString
            iDoc_CrntPg = 1 ' Goto 1st page of the document

            ' The old image handle is released before the load below overwrites it, so the
            ' previous image is not left allocated.
            If Main_image_id <> Nothing Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = Me.dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = Me.dvScan.GetFocusedPageInfo.PageId
            iDocPageCount = Me.dvScan.GetFocusedDocumentPageCount

            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            ' A zero handle means the file could not be loaded, so the viewer is left unchanged,
            ' but the captions below are still updated.
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' The page number is written as 1 to match iDoc_CrntPg, which was reset above.
            tbstPageno.Caption = My.Resources.App_Page + ": " + "1" + "/" + iDocPageCount.ToString
            enable_Disable_prevNext()
            If DockPanel2.Visibility = DockVisibility.Visible Then
                If blnscanProf Then
                    ' Only the first selected document's profile is shown, even when several are
                    ' selected.
                    arr = Me.dvScan.GetSelectedDocInfo
                    If arr.Count <> 0 Then


                        objDocInfoNext = arr(0)
                        ' blnupdating stays True while the profile controls are filled from stored
                        ' data, so code reading it can tell these edits came from here.
                        blnupdating = True
                        ' Index 1 selects the batch fields, which also move the folder tree focus
                        ' and reload that folder's sections before the section value is set. Any
                        ' other index fills the simple fields.
                        If rdgScanner.SelectedIndex = 1 Then
                            profpropbat.getFileDetailsprofiledata(objDocInfoNext.DocId)
                            txtBatDesc.Text = profpropbat.Desc
                            txtBatName.Text = profpropbat.FileName
                            setTreeFocusNode(profpropbat.FolderPath)
                            GetSection_Batch(profpropbat.FolderPath)
                            lkpBatSection.EditValue = profpropbat.Sectionid
                        Else
                            PropProfSim.getFileDetailsprofiledata(objDocInfoNext.DocId)
                            txtSimDesc.Text = PropProfSim.Desc
                            txtSimFlNm.Text = PropProfSim.FileName
                            lkpSimSection.EditValue = PropProfSim.Sectionid
                        End If
                        blnupdating = False
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as NextDoc1, with an optional step back and a tracker reset before the forward
    ''' move.
    ''' </summary>
    Private Sub NextDoc(ByVal blnmovedocposition As Boolean)
        Dim iCrntDocId, iCrntDocCount As Integer
        Dim objDocInfoNext As DVImageViewer.DVViewer.DocDetails
        Try

            ' With the flag set, the document position is moved back once before MovePosition
            ' moves forward.
            If blnmovedocposition = True Then
                Me.dvScan.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.Previous)

            End If
            ResetTrackers()

            Me.dvScan.MovePosition(DVImageViewer.DVViewer.MoveTo.[Next])
            iCrntDocId = Me.dvScan.GetFocusedDocInfo.DocId
            iCrntDoc = CurrentDocIndx(iCrntDocId)
            iCrntDocCount = dsscan.Tables("MASTER").Rows.Count
            bstDoc.Caption = My.Resources.Scanner_bstDoc_Caption + " " + iCrntDoc.ToString + "/" + iCrntDocCount.ToString()
            iDoc_CrntPg = 1 ' Goto 1st page of the document

            If Main_image_id <> Nothing Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = Me.dvScan.GetFocusedPageInfo.FileName
            iCurrtentPageID = Me.dvScan.GetFocusedPageInfo.PageId
            iDocPageCount = Me.dvScan.GetFocusedDocumentPageCount

            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            tbstPageno.Caption = My.Resources.App_Page + ": " + "1" + "/" + iDocPageCount.ToString
            enable_Disable_prevNext()
            If DockPanel2.Visibility = DockVisibility.Visible Then
                If blnscanProf Then
                    arr = Me.dvScan.GetSelectedDocInfo
                    If arr.Count <> 0 Then


                        objDocInfoNext = arr(0)
                        blnupdating = True
                        If rdgScanner.SelectedIndex = 1 Then
                            profpropbat.getFileDetailsprofiledata(objDocInfoNext.DocId)
                            txtBatDesc.Text = profpropbat.Desc
                            txtBatName.Text = profpropbat.FileName
                            setTreeFocusNode(profpropbat.FolderPath)
                            GetSection_Batch(profpropbat.FolderPath)
                            lkpBatSection.EditValue = profpropbat.Sectionid
                        Else
                            PropProfSim.getFileDetailsprofiledata(objDocInfoNext.DocId)
                            txtSimDesc.Text = PropProfSim.Desc
                            txtSimFlNm.Text = PropProfSim.FileName
                            lkpSimSection.EditValue = PropProfSim.Sectionid
                        End If
                        blnupdating = False
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Declared without a return type and never assigns a result, so every exit path returns
    ''' Nothing and callers get no success signal from it.
    ''' </summary>
    Private Function save_2(ByVal sender As Object)
        Dim ls As New ArrayList
        Dim eachPageInDoc As System.Data.EnumerableRowCollection
        Dim eachdocInMaster As System.Data.EnumerableRowCollection
        Try
            Dim enmtfufformat As TiffCompression
            Dim dtfiledtls, dtSection As DataTable
            Dim intfileformat As Integer
            Dim filename As String
            WaitCursor()
            ' The OCR/append marker is cleared here and again in Finally, so it is -1 on every
            ' exit.
            iScan_OCR_apnd = -1
            dvScan.DeleteAllEmptyDocument()
            ' Committing pending row changes first lets the queries below see only the current
            ' rows.
            dtMaster.AcceptChanges()
            dtChild.AcceptChanges()
            dsscan.Tables("CHILD").AcceptChanges()
            dsscan.Tables("MASTER").AcceptChanges()
            ' Index 0 reads the simple-profile controls and tables. Any other index reads the
            ' batch ones, where no file name is taken from a text box.
            If rdgScanner.SelectedIndex = 0 Then
                intfileformat = cmbFileFormat.SelectedIndex
                filename = RemoveUnreadablechrs(txtSimFlNm.Text)
                dtfiledtls = PropProfSim.dsFl_Prof.Tables("FILEDETAILS")
                dtSection = PropProfSim.dsFl_Prof.Tables("PROPERTIES")
            Else
                intfileformat = cmbBatFileFormat.SelectedIndex

                dtfiledtls = profpropbat.dsFl_Prof.Tables("FILEDETAILS")
                dtSection = profpropbat.dsFl_Prof.Tables("PROPERTIES")
            End If
            ' Only format index 0 gives CCITT4. Any other index, such as 1, gives LZW.
            If intfileformat = 0 Then
                enmtfufformat = TiffCompression.TiffCompressionCCITT4
            Else
                enmtfufformat = TiffCompression.TiffCompressionLZW
            End If

            ' In append mode the extension comes from the existing file's path, upper-cased,
            ' instead of from getExtension.
            If blnApndFlg = False Then
                ext = getExtension()
            Else

                ext = System.IO.Path.GetExtension(strfladrs).ToUpper(Cl_En)
            End If

            ' A simple import takes every document. Pages are ordered by ID here and re-sorted by
            ' PAGENO per document in the loop below.
            If (sender Is btnSimImport) Then
                If Me.tbtnPageView.Checked = True Then
                    Me.tbtnPageView.Checked = False
                    Me.tbtnThumbnail.Checked = True
                End If
                eachPageInDoc = (From objRow In dsscan.Tables("CHILD") Select objRow Order By objRow!ID)
                eachdocInMaster = (From objRow In dsscan.Tables("MASTER"))
                Dim docid = (From objRow In dsscan.Tables("MASTER") Select objRow.Item("DOCID")).Distinct
                For Each id As Integer In docid
                    ls.Add(id)
                Next
                If blnApndFlg = False Then
                    ' In append mode the simple import skips the parameter check. The batch
                    ' imports always run it.
                    If ChkParameters(sender, ls) = False Then Exit Function
                End If

            ElseIf (sender Is btnBatImport) Then
                eachPageInDoc = (From objRow In dsscan.Tables("CHILD"))
                eachdocInMaster = (From objRow In dsscan.Tables("MASTER"))
                Dim docid = (From objRow In dsscan.Tables("MASTER") Select objRow.Item("DOCID")).Distinct
                For Each id As Integer In docid
                    ls.Add(id)
                Next
                If ChkParameters(sender, ls) = False Then Exit Function
            ElseIf (sender Is btnBatImportSel) Then
                Dim arr As ArrayList = New ArrayList
                Dim DocSelected_row As DVImageViewer.DVViewer.DocDetails
                arr = Me.dvScan.GetSelectedDocInfo
                ' Selecting docs 4 and 9 gives ls {4, 9}, and only CHILD and MASTER rows with
                ' those ids are saved.
                If arr.Count > 0 Then

                    For Each DocSelected_row In arr
                        ls.Add(DocSelected_row.DocId)

                    Next
                    If ChkParameters(sender, ls) = False Then Exit Function

                    eachPageInDoc = From objRow In dsscan.Tables("CHILD") _
                                        Where ls.Contains(objRow!DocId) _
                                        Select objRow

                    eachdocInMaster = From objRow In dsscan.Tables("MASTER") _
                                        Where ls.Contains(objRow!DOCID) _
                                        Select objRow
                Else
                    XtraMessageBox.Show(Message("A302"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.dvScan.Focus()
                    ' Exit Function inside Try still runs Finally, so the cursor and the OCR
                    ' marker are restored.
                    Exit Function

                End If
            End If


            For Each i As DataRow In eachdocInMaster
                Dim j As Integer = 0
                Dim indx As Integer = i!DOCID
                ' Pages are matched to the document through MasterId and put in PAGENO order,
                ' which sets their order in the merged file.
                Dim eachPage = (From objRow In eachPageInDoc.Cast(Of Object) Where objRow!MasterId = indx Select objRow Order By objRow!PAGENO)
                Dim eachSectionFile = From objRow In dtfiledtls Where objRow!ID = indx Select objRow


                Dim strfladrs As String

                ' Each FILEDETAILS row with this document's ID gets NAME plus the extension stored
                ' as FILENAMEPATH. After the loop, strfladrs holds the last such row's value and
                ' names the output file.
                For Each flname As DataRow In eachSectionFile
                    If sender Is btnSimImport Then


                        strfladrs = flname!NAME & ext
                    Else

                        strfladrs = flname!NAME & ext
                    End If


                    flname!FILENAMEPATH = strfladrs
                    dtfiledtls.AcceptChanges()
                Next

                Dim strOldPath() As String
                Dim strOldPath_1 As New ArrayList
                ' Page files are collected only for TIF, TIFF or PDF targets. For any other
                ' extension the list stays empty and no merge is done.
                For Each j_n As DataRow In eachPage
                    Dim fil As String = j_n!FILENAME
                    If ext.ToUpper(Cl_En) = ".TIF" Or ext.ToUpper(Cl_En) = ".TIFF" Or ext.ToUpper(Cl_En) = ".PDF" Then
                        strOldPath_1.Add(fil)
                    End If
                Next

                ' With no collected pages, ReDim to -1 gives an empty array and the copy loop does
                ' not run.
                ReDim strOldPath(strOldPath_1.Count - 1)

                For k As Integer = 0 To strOldPath.Count - 1
                    strOldPath(k) = strOldPath_1(k)
                Next

                Dim strMergePath As String = strScanFolderName & strfladrs
                If ext.ToUpper(Cl_En) = ".PDF" Then strMergePath = strMergePath & ".TIFF"
                If ext.ToUpper(Cl_En) = ".TIF" Or ext.ToUpper(Cl_En) = ".TIFF" Or ext.ToUpper(Cl_En) = ".PDF" Then
                    ' For a TIFF target the merged file is folder & name & ext, the name recorded in
                    ' FILEDETAILS. For a PDF target it is folder & name & ext & ".TIFF", so folder "C:\Scan\" and NAME
                    ' "Inv" with ext ".PDF" give "C:\Scan\Inv.PDF.TIFF". strScanFolderName must
                    ' end with a path separator, because nothing is inserted between folder and
                    ' name.
                    oGdPictureImaging.TiffMergeFiles(strOldPath, strMergePath, enmtfufformat)
                End If

                ' The merged file is reopened only after a one-second pause.
                System.Threading.Thread.Sleep(1000)
                oGdPictureImaging.TiffOpenMultiPageForWrite(False)
                ' The merged TIFF is opened for the PDF step, and its handle is released
                ' afterwards.
                Dim img_1 As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strMergePath)


                If ext.ToUpper(Cl_En) = ".PDF" Then
                    ' The PDF is written to folder & name & ext, built from the merged TIFF image
                    ' loaded above.
                    oGdPictureImaging.PdfCreateFromMultipageTIFF(img_1, strScanFolderName & strfladrs, False, "", "", "", "", "Docsvault")
                End If
                If img_1 <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(img_1)
                End If

            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on success, early exit and error alike, so the wait cursor set at the start is
            ' always cleared.
            DefaultCursorSB()
            iScan_OCR_apnd = -1
        End Try


    End Function

End Class
