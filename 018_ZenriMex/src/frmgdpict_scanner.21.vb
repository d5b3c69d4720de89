' Handles the scanner form's toolbar and viewer events: image filters, reset, undo, context menus
' and zoom. Each filter changes the GdPicture image Main_image_id in place, shows it, appends a
' row to dtChanges with the next pkChangeid, view mode, snapshot name, page file path and page id,
' and then refreshes that page's thumbnail in dvScan. SerialiseDataset writes numbered XML
' snapshots of dsscan into strScanFolderName. Undo walks dtChanges backwards and either reloads
' the page's earlier image file or restores dsscan from a snapshot through deserialisedataset,
' which rebinds dvScan and reapplies profile data via ResetFilePropDet. Reset returns everything
' to Scannerxml_0.xml.
Imports GdPicture
Imports ProfileProperty
Imports System.IO
Imports DevExpress.XtraBars
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Xml
Imports DVCommon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DVImageViewer

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Barbutton Events"

    Private Sub tbtnDilate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDilate.ItemClick
        Try
            ' Nothing is recorded unless GdPicture reports OK, so a failed filter leaves dtChanges
            ' and pkChangeid unchanged.
            If oGdPictureImaging.FxDilate(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim datar As DataRow
                datar = dtChanges.NewRow()
                ' PKID is taken one above the shared counter and the counter is then advanced, so
                ' consecutive actions get 1, 2, 3 and so on; undo later groups rows that share a
                ' PKID.
                datar("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                datar("ACTIONID") = ActionId.Erode
                ' VIEWMODE 1 marks a page view change, which undo handles by reloading the stored
                ' page file rather than a whole snapshot.
                datar("VIEWMODE") = 1
                ' Uses the current dscounter, which is the number SerialiseDataset would give to
                ' the next snapshot it writes.
                datar("DSNAME") = "Scannerxml_" & CStr(dscounter) & ".xml"
                ' UNDOFLAG 0 means the row is still available to undo; undo sets the flag to 1
                ' once it has consumed the row.
                datar("UNDOFLAG") = 0
                ' Stores the page's file path as it was before this change, so undo can reload
                ' that file.
                datar("CURRENT_PAGENAME") = strCurrentfilename

                datar("PAGEID") = iCurrtentPageID
                datar("ACTION NAME") = My.Resources.Scanner_dtchanges_act_erode
                dtChanges.Rows.Add(datar)
                ShowPageAfterChanges()
                SetBlns()
                ' UpdateImage takes a list of page ids; only the edited page is passed, so only
                ' its thumbnail is regenerated.
                Dim pglst As New ArrayList
                pglst.Add(iCurrtentPageID)
                dvScan.UpdateImage(pglst)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub tbtnErode_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnErode.ItemClick
        Try
            ' Follows the same recording pattern as the other filter buttons, with this button's
            ' action id and resource text.
            If oGdPictureImaging.FxErode(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim datar As DataRow
                datar = dtChanges.NewRow()
                datar("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                datar("ACTIONID") = ActionId.Dilate
                datar("VIEWMODE") = 1
                datar("DSNAME") = "Scannerxml_" & CStr(dscounter) & ".xml"
                datar("UNDOFLAG") = 0
                datar("CURRENT_PAGENAME") = strCurrentfilename

                datar("PAGEID") = iCurrtentPageID
                datar("ACTION NAME") = My.Resources.Scanner_dtchanges_act_dilate
                dtChanges.Rows.Add(datar)
                ShowPageAfterChanges()
                SetBlns()
                Dim pglst As New ArrayList
                pglst.Add(iCurrtentPageID)
                dvScan.UpdateImage(pglst)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub tbtnReset_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnReset.ItemClick
        Try
            ' Nothing is reset unless the user answers Yes; the wait dialog and cursor are
            ' restored in Finally on every path.
            If XtraMessageBox.Show(Me, Message("A248"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                WaitDialogFrm("", Me)
                WaitCursor()
                ' Thumbnail memory is released before the base snapshot is loaded, because
                ' deserialisedataset rebinds dvScan to a new dataset.
                dvScan.ReleaseThumnailMemory()
                deserialisedataset("Scannerxml_0.xml")
                ' Setting the counter to 1 means the next SerialiseDataset call writes
                ' Scannerxml_1.xml, so the base snapshot Scannerxml_0.xml is never overwritten.
                dscounter = 1
                iundocntr = 0
                ' An id of 0 is treated as no image loaded, so release and clear only run when an
                ' image exists.
                If Not Main_image_id = 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    GdViewer1.Clear()
                End If
                ' All six adjustment track bars return to 0 so they agree with the reloaded base
                ' state.
                ttbarblue.EditValue = 0
                ttbarRed.EditValue = 0
                ttbargreen.EditValue = 0
                ttBarContrast.EditValue = 0
                ttbarGamma.EditValue = 0
                ttbarbrightness.EditValue = 0
                ' Clearing the change log leaves undo nothing to work with, which is why tbtnUndo
                ' is disabled below.
                dtChanges.Clear()
                Dim dirscan As New System.IO.DirectoryInfo(strScanFolderName)
                ' Every subfolder of the scan folder is removed recursively, together with its
                ' contents.
                For Each subdir As DirectoryInfo In dirscan.GetDirectories()
                    subdir.Delete(True)
                Next
                For Each file As FileInfo In dirscan.GetFiles("*.xml")
                    ' The case-insensitive name check keeps the base snapshot Scannerxml_0.xml,
                    ' which the reset has just reloaded; every other snapshot is deleted.
                    If file.Name.ToUpper(Cl_En).EndsWith("0.XML") = False Then file.Delete()
                Next
                tbtnPageView.Checked = False
                tbtnUndo.Enabled = False
                tbtnThumbnail.Checked = True
                enable_Disable_Import(1)
                SetBlns()
                dvScan.RollbackCutOperation()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            WaitDialogFormClose(False)
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub tbtnBnW_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnBnW.ItemClick
        Try
            ' Converts the image to 1 bit per pixel (black and white), then logs it like the other
            ' filters.
            If oGdPictureImaging.ConvertTo1Bpp(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)


                Dim datar As DataRow
                datar = dtChanges.NewRow()
                datar("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                datar("ACTIONID") = ActionId.Blacknwhite
                datar("VIEWMODE") = 1
                datar("DSNAME") = "Scannerxml_" & CStr(dscounter) & ".xml"
                datar("UNDOFLAG") = 0
                datar("CURRENT_PAGENAME") = strCurrentfilename

                datar("PAGEID") = iCurrtentPageID

                datar("ACTION NAME") = My.Resources.Scanner_dtchanges_act_BW
                dtChanges.Rows.Add(datar)
                ShowPageAfterChanges()
                SetBlns()
                Dim pglst As New ArrayList
                pglst.Add(iCurrtentPageID)
                dvScan.UpdateImage(pglst)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub tbtnGrayS_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnGrayS.ItemClick
        Try
            ' Converts to 8-bit grayscale; on success the change is recorded and the thumbnail
            ' refreshed in the same way as the other filters.
            If oGdPictureImaging.ConvertTo8BppGrayScale(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                Dim datar As DataRow
                datar = dtChanges.NewRow()
                datar("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                datar("ACTIONID") = ActionId.GrayScale
                datar("VIEWMODE") = 1
                datar("DSNAME") = "Scannerxml_" & CStr(dscounter) & ".xml"
                datar("UNDOFLAG") = 0
                datar("CURRENT_PAGENAME") = strCurrentfilename

                datar("PAGEID") = iCurrtentPageID
                datar("ACTION NAME") = My.Resources.Scanner_dtchanges_act_gray
                dtChanges.Rows.Add(datar)
                ShowPageAfterChanges()
                SetBlns()
                Dim pglst As New ArrayList
                pglst.Add(iCurrtentPageID)
                dvScan.UpdateImage(pglst)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub tbtnRGB_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRGB.ItemClick
        Try
            ' Converts to 24-bit RGB colour and, on success, records the change like the other
            ' filters.
            If oGdPictureImaging.ConvertTo24BppRGB(Main_image_id) = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                Dim datar As DataRow
                datar = dtChanges.NewRow()
                datar("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                datar("ACTIONID") = ActionId.Color
                datar("VIEWMODE") = 1
                datar("DSNAME") = "Scannerxml_" & CStr(dscounter) & ".xml"
                datar("UNDOFLAG") = 0
                datar("CURRENT_PAGENAME") = strCurrentfilename

                datar("PAGEID") = iCurrtentPageID
                datar("ACTION NAME") = My.Resources.Scanner_dtchanges_act_clr
                dtChanges.Rows.Add(datar)
                ShowPageAfterChanges()
                SetBlns()
                Dim pglst As New ArrayList
                pglst.Add(iCurrtentPageID)
                dvScan.UpdateImage(pglst)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current dsscan as XML into the scan folder, numbered by dscounter, and then
    ''' advances the counter so every call produces a new file. For example, with dscounter at 3 it
    ''' writes Scannerxml_3.xml and leaves the counter at 4.
    ''' </summary>
    Private Sub SerialiseDataset()
        Try
            Dim xmlser As New XmlSerializer(dsscan.GetType)
            ' The folder name is joined directly to the file name, so strScanFolderName must
            ' already end with a path separator.
            Dim streamwriter As New StreamWriter(strScanFolderName & "Scannerxml_" & CStr(dscounter) & ".xml")
            xmlser.Serialize(streamwriter, dsscan)
            streamwriter.Close()
            xmlser = Nothing
            dscounter = dscounter + 1
            ' Undo becomes available once any snapshot exists beyond the base one.
            tbtnUndo.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            ' Runs even when serialisation fails, so the memory cleanup always follows a write
            ' attempt.
            OptimizeMemory()
            GC.Collect()
        End Try
    End Sub

    Private Sub GdViewer1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GdViewer1.DoubleClick
        Try
            ' A double click on the page viewer switches back to thumbnail mode.
            tbtnPageView.Checked = False
            tbtnThumbnail.Checked = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads a snapshot by file name from the scan folder and replaces dsscan with it. It then
    ''' rebinds dvScan, lets pending UI messages run, and reapplies document profile data with
    ''' ResetFilePropDet. Reset and undo rely on this to roll back whole-dataset changes.
    ''' </summary>
    Private Sub deserialisedataset(ByVal strxmlname As String)
        Try
            strxmlname = strScanFolderName & strxmlname
            Dim xmlser As New XmlSerializer(dsscan.GetType)
            Dim streamreader As New StreamReader(strxmlname)
            ' The deserialised object replaces the field, so any DataRow references taken from the
            ' previous dsscan no longer belong to the current dataset.
            dsscan = CType(xmlser.Deserialize(streamreader), DataSet)
            streamreader.Close()

            dvScan.Databind(dsscan, False)
            Application.DoEvents()
            xmlser = Nothing
            System.GC.Collect()

            ' Profile data is reapplied only after binding, because ResetFilePropDet reads the
            ' focused document from dvScan.
            ResetFilePropDet(dsscan)

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            OptimizeMemory()
        End Try
    End Sub
    ''' <summary>
    ''' Pushes the current form values into the profile object of each MASTER document, and then
    ''' loads the focused document's details back into the visible controls. Index 0 of rdgScanner
    ''' selects the PropProfSim controls, and any other index selects the batch controls.
    ''' </summary>
    Private Sub ResetFilePropDet(ByVal dsscan As DataSet)
        Try
            Dim dr As DataRow
            ' The parameter shadows the form field of the same name; rows are read from the
            ' dataset that is passed in.
            For Each dr In dsscan.Tables("MASTER").Rows
                Dim sectionPath As String
                If rdgScanner.SelectedIndex = 0 Then

                    ' Uses the form's current section and description for every document, while
                    ' each document keeps its own id and name.
                    PropProfSim.setFiledetailsprofiledata(dr("DOCID"), RemoveUnreadablechrs(dr("DOCNAME")), strfolderid,
                                              lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "",
                                              ProfileProperty.ProfileProperty.OCRProf.UseUserCurrentSetting, "")
                Else
                    ' A tree node whose PATH is "DV" maps to strfolderid; any other node's PATH is
                    ' used as the section path directly.
                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                        sectionPath = strfolderid
                    Else
                        sectionPath = trvBatLocation.FocusedNode("PATH")
                    End If

                    profpropbat.setFiledetailsprofiledata(dr("DOCID"), RemoveUnreadablechrs(dr("DOCNAME")), sectionPath,
                                              lkpBatSection.EditValue, RemoveUnreadablechrs(txtBatDesc.EditValue), "",
                                              ProfileProperty.ProfileProperty.OCRProf.UseUserCurrentSetting, "")
                End If
            Next
            Dim docinfo As DVImageViewer.DVViewer.DocDetails = dvScan.GetFocusedDocInfo
            ' blnupdating stays True while the controls are filled from profile data and is set
            ' back to False afterwards.
            blnupdating = True
            'Show selected file details on property select
            If rdgScanner.SelectedIndex = 1 Then
                profpropbat.getFileDetailsprofiledata(docinfo.DocId)

                txtBatDesc.Text = profpropbat.Desc
                txtBatName.Text = profpropbat.FileName

                ' The batch tree focus is set before GetSection_Batch is called, and the section
                ' is assigned only after that call runs for the same folder path.
                setTreeFocusNode(profpropbat.FolderPath)

                GetSection_Batch(profpropbat.FolderPath)
                lkpBatSection.EditValue = profpropbat.Sectionid

            Else
                PropProfSim.getFileDetailsprofiledata(docinfo.DocId)

                txtSimDesc.Text = PropProfSim.Desc
                txtSimFlNm.Text = PropProfSim.FileName

                lkpSimSection.EditValue = PropProfSim.Sectionid

            End If
            blnupdating = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Undoes the most recent change row whose flag (column 4) is still 0, one row per click.
    ''' Column 2 picks the path: 1 reloads a page image file, 0 restores a dataset snapshot. Rows
    ''' that share a PKID are undone together.
    ''' </summary>
    Private Sub tbtnundo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnUndo.ItemClick
        Try
            Dim intundopos As Integer
            Dim intnewundocxounter As Integer

            Dim datar As DataRow

            Dim pglst As ArrayList
            Dim datar1 As DataRow
            Dim datar2 As DataRow
            Dim actionname As String
            ' The undo flag is set before SetBlns runs; it is not reset within this method.
            blnundoaction = True
            SetBlns()
            WaitDialogFrm("", Me)
            WaitCursor()
            ' Scans from the newest row back; the Exit For statements below make sure only one
            ' action is undone per click.
            For intundo As Integer = dtChanges.Rows.Count - 1 To 0 Step -1
                datar = dtChanges.Rows(intundo)
                If datar(4) = 0 Then
                    'For View mode Page View
                    If datar(2) = 1 Then
                        intundopos = intundo
                        iundocntr = iundocntr - 1
                        ' Marks the row as consumed so the next undo click moves on to an older
                        ' row.
                        datar(4) = 1
                        intnewundocxounter = datar("PKID")
                        If Not datar("PKID") Is System.DBNull.Value Then
                            ' Column 6 holds the page id and column 5 the page's file path before
                            ' the change, matching the order in which rows are filled.
                            iCurrtentPageID = datar(6)
                        End If
                        strCurrentfilename = datar(5).ToString
                        dtChanges.AcceptChanges()
                        ' Actions other than a page delete only changed the image file, so
                        ' restoring FILENAME in CHILD and reloading that file is enough.
                        If Not datar("ACTIONID") = ActionId.DeletePage Then
                            ' Rows.Find needs CHILD to have a primary key; the page id is used as
                            ' the key.
                            datar1 = dsscan.Tables("CHILD").Rows.Find(iCurrtentPageID)
                            datar1("FILENAME") = strCurrentfilename

                            ' The old GdPicture image is released before the new one is created,
                            ' so only one handle is held.
                            If Not Main_image_id = 0 Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                            If Not strCurrentfilename = "" Then
                                ' A return value of 0 means the load failed, so nothing is
                                ' displayed in that case.
                                Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                If Not Main_image_id = 0 Then GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                            End If
                            dsscan.Tables("CHILD").AcceptChanges()
                            pglst = New ArrayList
                            pglst.Add(iCurrtentPageID)
                            dvScan.UpdateImage(pglst)

                            dvScan.SetPageFocus(datar1("DOCID"), datar1("PAGEID"))
                        Else
                            ' A delete at the first row has no earlier snapshot, so the base
                            ' snapshot is loaded and undo is disabled.
                            If intundo = 0 Then
                                actionname = "Scannerxml_0.xml"
                                tbtnUndo.Enabled = False
                            Else
                                ' Walks back past older rows that share this PKID, marking each
                                ' one consumed, and takes the DSNAME of the first unconsumed row
                                ' with a different PKID. Example: with rows PKID 1, 2, 3, 3 and
                                ' the last one being undone, row 2 (PKID 3) is marked and row 1
                                ' (PKID 2) supplies the snapshot name.
                                For i = intundo - 1 To 0 Step -1
                                    If dtChanges.Rows(i)(4) = 0 Then
                                        If dtChanges.Rows(i)("PKID") = intnewundocxounter Then
                                            dtChanges.Rows(i)(4) = 1
                                            If i = 0 Then actionname = "Scannerxml_0.xml"
                                        Else
                                            actionname = dtChanges.Rows(i)("DSNAME")
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' If no earlier snapshot was found, the base file is used and no
                                ' further undo is possible.
                                If actionname = "" Then
                                    actionname = "Scannerxml_0.xml"
                                    tbtnUndo.Enabled = False
                                End If

                            End If
                            dtChanges.AcceptChanges()
                            dvScan.ReleaseThumnailMemory()
                            deserialisedataset(actionname)

                            ' The page row is looked up again in the newly loaded dsscan, because
                            ' deserialisedataset has replaced the dataset.
                            datar2 = dsscan.Tables("CHILD").Rows.Find(iCurrtentPageID)
                            datar2("FILENAME") = strCurrentfilename
                            If Not Main_image_id = 0 Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                            If Not strCurrentfilename = "" Then
                                Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                If Not Main_image_id = 0 Then GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                            End If
                            dsscan.Tables("CHILD").AcceptChanges()
                            dvScan.SetPageFocus(datar2("DOCID"), datar2("PAGEID"))
                            iDocPageCount = dvScan.GetFocusedDocumentPageCount
                            ' The status caption shows the focused page as position/count, for
                            ' example "Page: 2/5".
                            tbstPageno.Caption = My.Resources.App_Page & ": " & CInt(dvScan.CurrentPagePosition) & "/" & iDocPageCount
                        End If
                        ' After a page view undo the form stays in page view; thumbnail mode is
                        ' switched off.
                        tbtnPageView.Checked = True
                        tbtnThumbnail.Checked = False
                        Exit For
                        'For Page viwe mode Thunbmnail
                    ElseIf datar(2) = 0 Then
                        tbtnPageView.Checked = False
                        intundopos = intundo
                        tbtnThumbnail.Checked = True
                        datar(4) = 1
                        intnewundocxounter = datar("PKID")
                        If Not datar("PKID") Is System.DBNull.Value Then
                            iCurrtentPageID = datar(6)
                        End If
                        strCurrentfilename = datar(5).ToString
                        If intundo = 0 Then
                            actionname = "Scannerxml_0.xml"
                            tbtnUndo.Enabled = False
                        Else
                            For i = intundo - 1 To 0 Step -1
                                If dtChanges.Rows(i)(4) = 0 Then
                                    If dtChanges.Rows(i)("PKID") = intnewundocxounter Then
                                        dtChanges.Rows(i)(4) = 1
                                        If i = 0 Then actionname = "Scannerxml_0.xml"
                                    Else
                                        actionname = dtChanges.Rows(i)("DSNAME")
                                        Exit For
                                    End If
                                End If
                            Next
                            If actionname = "" Then
                                actionname = "Scannerxml_0.xml"
                                tbtnUndo.Enabled = False
                            End If

                        End If
                        dtChanges.AcceptChanges()
                        dvScan.ReleaseThumnailMemory()
                        deserialisedataset(actionname)

                        Exit For
                    End If
                End If
            Next
            ' intundopos stays 0 both when the first row was undone and when no row qualified, and
            ' either case disables undo.
            If intundopos = 0 Then
                tbtnUndo.Enabled = False

            End If
            ' Import controls are re-enabled and any pending cut in dvScan is rolled back after
            ' every undo, whichever path ran.
            enable_Disable_Import(1)
            dvScan.RollbackCutOperation()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            WaitDialogFormClose(False)
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' The document context menu appears only while DockPanel1 is visible; in mode 0 of rdgScanner
    ''' the merge previous and merge next items are hidden.
    ''' </summary>
    Private Sub dvScan_PerformDocumentRightClick(ByVal e As MouseEventArgs) Handles dvScan.PerformDocumentRightClick
        Try
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                If rdgScanner.SelectedIndex = 0 Then
                    popbtndocMergeprev.Visibility = BarItemVisibility.Never
                    popbtndocMergNext.Visibility = BarItemVisibility.Never
                Else
                    popbtndocMergeprev.Visibility = BarItemVisibility.Always
                    popbtndocMergNext.Visibility = BarItemVisibility.Always
                End If
                popDocument.ShowPopup(e.Location)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The page context menu is also shown only while DockPanel1 is visible.
    ''' </summary>
    Private Sub dvScan_PerformPageRightClick(ByVal e As MouseEventArgs) Handles dvScan.PerformPageRightClick
        Try
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                PopupControlContainer1.ShowPopup(e.Location)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' The track bar value is a percentage, so 150 becomes a zoom of 1.5. Switching to custom zoom
    ''' mode keeps the viewer at that explicit factor.
    ''' </summary>
    Private Sub RepositoryItemZoomTrackBar5_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemZoomTrackBar5.EditValueChanged
        Try
            Dim zoomTrackBar As ZoomTrackBarControl = CType(sender, ZoomTrackBarControl)
            Me.GdViewer1.Zoom = zoomTrackBar.EditValue * 0.01
            Me.GdViewer1.ZoomMode = ViewerZoomMode.vzmCustom
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
#End Region


End Class
