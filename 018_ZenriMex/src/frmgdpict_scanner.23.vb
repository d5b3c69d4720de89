' Event handlers for the scanner form that edit the current page image through GdPicture and
' restructure pages and documents in the dvScan viewer. Each committed action is logged as a row
' in dtChanges. The colour handlers work in two steps. An EditValueChanged handler builds an
' adjusted clone in tmp_main_image_id and shows it as a preview. A Validating handler then
' promotes that clone to Main_image_id, redisplays it, logs the action and refreshes the page in
' dvScan. The toolbar handlers call a dvScan operation, then recount the CHILD rows into ipagecnt,
' log the action and call SerialiseDataset. All handlers share pkChangeid, dscounter,
' strCurrentfilename and iCurrtentPageID, and all report exceptions through WriteLog.
#Region "Imports"

Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.Drawing
Imports DevExpress.Utils
Imports System.DirectoryServices
Imports Microsoft.VisualBasic.FileIO
Imports ZenriMex.RecordManagement
Imports GdPicture
Imports DVCommon

#End Region

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
#Region "global variables"
    'frmscanner global variables


    'Recordmanagemnt global variables


#End Region

#End Region


#Region "imageviewer Control Functions"

    ''' <summary>
    ''' Commits a brightness edit when the tracker validates. It is skipped while blnupdatingTracker
    ''' is set, and also when Main_image_id is 0. VB converts the integer id to Boolean here, so
    ''' only a nonzero id counts as a loaded image.
    ''' </summary>
    Private Sub rptbBrightness_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbBrightness.Validating
        Try
            If blnupdatingTracker = False Then
                If Main_image_id Then
                    tbtnUndo.Enabled = True

                    ' If a preview clone exists, it replaces the main image. The old main image is
                    ' released, the clone is copied into a new id, and the preview is released and
                    ' zeroed so that no id is released twice. If tmp_main_image_id is 0, the main
                    ' image is shown unchanged but the action is still logged.
                    If tmp_main_image_id Then
                        If Main_image_id Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                        Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                        oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                        tmp_main_image_id = 0
                    End If
                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                    ' Each commit appends one entry to dtChanges. PKID takes the next counter
                    ' value: a pkChangeid of 4 gives PKID 5 and leaves the counter at 5, so ids
                    ' stay consecutive across every handler in this form. DSNAME is built from
                    ' dscounter, so a dscounter of 3 gives "Scannerxml_3.xml". VIEWMODE is 1 for
                    ' these image commits.
                    Dim drChanges As DataRow = dtChanges.NewRow
                    drChanges("PKID") = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    drChanges("ACTIONID") = ActionId.Brightness
                    drChanges("VIEWMODE") = 1
                    drChanges("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                    drChanges("UNDOFLAG") = 0
                    drChanges("CURRENT_PAGENAME") = strCurrentfilename
                    drChanges("PAGEID") = iCurrtentPageID
                    drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_Bright
                    dtChanges.Rows.Add(drChanges)
                    ' ShowPageAfterChanges runs after the row is added, so it sees the new
                    ' dtChanges entry.
                    ShowPageAfterChanges()
                    ' Only the current page id goes to dvScan.UpdateImage, so the viewer refreshes
                    ' just the edited page.
                    Dim _pages As New ArrayList()
                    _pages.Add(iCurrtentPageID)
                    dvScan.UpdateImage(_pages)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Contrast commit. It takes the same promote, display, log and refresh steps as brightness and
    ''' is logged as ActionId.Contrast.
    ''' </summary>
    Private Sub rptbContrast_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbContrast.Validating
        Try

            If blnupdatingTracker = False Then

                If Main_image_id Then
                    tbtnUndo.Enabled = True
                    ' The preview is promoted only when one exists. The clone is copied before the
                    ' preview is released, because the release frees that id.
                    If tmp_main_image_id Then
                        If Main_image_id Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                        Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                        oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                        tmp_main_image_id = 0
                    End If
                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                    Dim drChanges As DataRow = dtChanges.NewRow
                    drChanges("PKID") = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    drChanges("ACTIONID") = ActionId.Contrast
                    drChanges("VIEWMODE") = 1
                    drChanges("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                    drChanges("UNDOFLAG") = 0
                    drChanges("CURRENT_PAGENAME") = strCurrentfilename
                    drChanges("PAGEID") = iCurrtentPageID
                    drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_contra
                    dtChanges.Rows.Add(drChanges)
                    ShowPageAfterChanges()
                    Dim _pages As New ArrayList()
                    _pages.Add(iCurrtentPageID)
                    dvScan.UpdateImage(_pages)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' One preview handler serves all three colour trackers. It clones Main_image_id into
    ''' tmp_main_image_id and applies AdjustRGB to the clone with the current red, green and blue
    ''' tracker values. Main_image_id stays untouched until a Validating handler promotes the clone.
    ''' </summary>
    Private Sub rptbred_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rptbred.EditValueChanged , rptbgreen.EditValueChanged, rptbblue.EditValueChanged
        Try

            If blnupdatingTracker = False Then

                If Main_image_id Then

                    ' SetBlns and OptimizeMemory run before any image is cloned on each value
                    ' change.
                    SetBlns()
                    OptimizeMemory()

                    ' Any earlier preview is released before a new clone is made, so repeated
                    ' changes keep at most one preview image. Each preview starts from the main
                    ' image rather than from the last preview, so the RGB values are applied once
                    ' and not stacked.
                    If tmp_main_image_id Then oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)

                    ' The adjusted clone is displayed only when AdjustRGB returns OK. The clone
                    ' stays in tmp_main_image_id in either case.
                    If oGdPictureImaging.AdjustRGB(tmp_main_image_id, ttbarRed.EditValue, ttbargreen.edItvAlue, ttbarblue.EditValue) = GdPictureStatus.OK Then
                        GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                    End If


                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Like the brightness and contrast handlers, this commit first tests Main_image_id.
    ''' </summary>
    Private Sub rptbgreen_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbgreen.Validating
        Try

            ' AndAlso short-circuits, so Main_image_id is only tested when no tracker update is in
            ' progress.
            If blnupdatingTracker = False AndAlso Main_image_id Then

                tbtnUndo.Enabled = True
                If tmp_main_image_id Then
                    If Main_image_id Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = 0
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                Dim drChanges As DataRow = dtChanges.NewRow
                drChanges("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChanges("ACTIONID") = ActionId.Green
                drChanges("VIEWMODE") = 1
                drChanges("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                drChanges("UNDOFLAG") = 0
                drChanges("CURRENT_PAGENAME") = strCurrentfilename
                drChanges("PAGEID") = iCurrtentPageID
                drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_green
                dtChanges.Rows.Add(drChanges)
                ShowPageAfterChanges()
                Dim _pages As New ArrayList()
                _pages.Add(iCurrtentPageID)
                dvScan.UpdateImage(_pages)


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Blue commit. It promotes the preview, redisplays the image, logs ActionId.Blue and refreshes
    ''' the current page in dvScan.
    ''' </summary>
    Private Sub rptbblue_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbblue.Validating
        Try

            If blnupdatingTracker = False AndAlso Main_image_id Then

                tbtnUndo.enableD = True
                If tmp_main_image_id Then
                    If Main_image_id Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = 0
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                Dim drChanges As DataRow = dtChanges.NewRow
                drChanges("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChanges("ACTIONID") = ActionId.Blue
                drChanges("VIEWMODE") = 1
                drChanges("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                drChanges("UNDOFLAG") = 0
                drChanges("CURRENT_PAGENAME") = strCurrentfilename
                drChanges("PAGEID") = iCurrtentPageID
                drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_blue
                dtChanges.Rows.Add(drChanges)
                ShowPageAfterChanges()
                Dim _pages As New ArrayList()
                _pages.Add(iCurrtentPageID)
                dvScan.UpdateImage(_pages)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Red commit. It follows the same steps as green and blue and is logged as ActionId.Red.
    ''' </summary>
    Private Sub rptbred_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbred.Validating
        Try

            If blnupdatingTracker = False AndAlso Main_image_id Then
                tbtnUndo.Enabled = True
                If tmp_main_image_id Then
                    If Main_image_id Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = 0
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                Dim drChanges As DataRow = dtChanges.NewRow
                drChanges("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChanges("ACTIONID") = ActionId.Red
                drChanges("VIEWMODE") = 1
                drChanges("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                drChanges("UNDOFLAG") = 0
                drChanges("CURRENT_PAGENAME") = strCurrentfilename
                drChanges("PAGEID") = iCurrtentPageID
                drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_red
                dtChanges.Rows.Add(drChanges)
                ShowPageAfterChanges()
                Dim _pages As New ArrayList()
                _pages.Add(iCurrtentPageID)
                dvScan.UpdateImage(_pages)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Toolbar Functions"
    ''' <summary>
    ''' Cut, reached from either the toolbar or the popup menu. Nothing happens when MASTER is
    ''' empty, or when documents are selected while rdgScanner index 0 is chosen. VB's And evaluates
    ''' both conditions before combining them.
    ''' </summary>
    Private Sub tbtnCut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCut.ItemClick , poptbtncut.ItemClick
        Try
            If dsscan.Tables("MASTER").Rows.Count > 0 Then
                If dvScan.GetSelectionOn = DVImageViewer.DVViewer.SelectionOn.Documents And rdgScanner.SelectedIndex = 0 Then

                Else
                    dvScan.PerformCutCopyOperation(DVImageViewer.DVViewer.CutCopyPasteOperationMode.Cut)

                    ' Here the columns are set by position, with only ACTION NAME set by name. The
                    ' positional column order of dtChanges must therefore stay as these handlers
                    ' expect.
                    Dim _drChanges As DataRow = dtChanges.NewRow

                    _drChanges(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    _drChanges(1) = ActionId.Cut
                    _drChanges(2) = 0
                    _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                    _drChanges(4) = 0
                    _drChanges(5) = strCurrentfilename
                    _drChanges(6) = iCurrtentPageID
                    _drChanges("ACTION NAME") = My.Resources.Scanner_Cut
                    dtChanges.Rows.Add(_drChanges)

                    ' ipagecnt is recounted after the viewer changes the data. The LINQ query
                    ' yields one item per CHILD row, so the count equals the number of CHILD rows.
                    ipagecnt = (From row In dsscan.Tables("CHILD") Select row.Item(0)).Count
                    ' The dataset is serialised after the log entry is added, so each structural
                    ' change is written out together with its log row.
                    SerialiseDataset()

                    ' Paste is enabled on both the toolbar and the popup menu only after a cut or
                    ' copy.
                    tbtnPaste.Enabled = True
                        poptbtnPaste.Enabled = True

                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copy uses the same guard as cut. It changes no data, so it adds no dtChanges row and does
    ''' not serialise.
    ''' </summary>
    Private Sub tbtnCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCopy.ItemClick , poptbtncopy.ItemClick
        Try

            If dsscan.Tables("MASTER").Rows.Count > 0 Then
                If dvScan.GetSelectionOn = DVImageViewer.DVViewer.SelectionOn.Documents And rdgScanner.SelectedIndex = 0 Then

                Else
                    dvScan.PerformCutCopyOperation(DVImageViewer.DVViewer.CutCopyPasteOperationMode.Copy)
                    tbtnPaste.Enabled = True
                        poptbtnPaste.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Paste needs at least one MASTER row. A document name is chosen with setdefaultFileName, or
    ''' with setFileName when blncustomname is set. The name and iDocucnt go to
    ''' PerformPasteOperation, and then the page count, the log and the serialised dataset are
    ''' updated.
    ''' </summary>
    Private Sub tbtnPaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPaste.ItemClick , poptbtnPaste.ItemClick
        Try
            If dsscan.Tables("MASTER").Rows.Count > 0 Then

                If blncustomname = False Then
                    strDocName = setdefaultFileName()
                Else
                    strDocName = setFileName()
                End If

                dvScan.PerformPasteOperation(iDocucnt, strDocName)

                ipagecnt = (From row In dsscan.Tables("CHILD") Select row.Item(0)).Count
                Dim _drChanges As DataRow = dtChanges.NewRow

                _drChanges(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                _drChanges(1) = ActionId.Paste
                _drChanges(2) = 0
                _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                _drChanges(4) = 0
                _drChanges(5) = strCurrentfilename
                _drChanges(6) = iCurrtentPageID
                _drChanges("ACTION NAME") = My.Resources.Scanner_Paste
                dtChanges.Rows.Add(_drChanges)
                SerialiseDataset()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected pages after the user answers Yes to message A304. blnscanProf is False
    ''' for the whole operation and is set back to True only at the end, so an exception in between
    ''' leaves it False.
    ''' </summary>
    Private Sub tbtnDelPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelPg.ItemClick
        Try

            If dvScan.GetSelectedPageInfo.Count > 0 Then
                If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A304"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    tbtnUndo.Enabled = True
                    ' Pending row changes in CHILD are accepted before any page is removed.
                    dsscan.Tables("CHILD").AcceptChanges()

                    blnscanProf = False

                    ' In this handler ipagecnt is counted before DeleteSelectedPages runs, so it
                    ' holds the count from before the delete. The delete-till-end handler counts
                    ' afterwards.
                    ipagecnt = (From row In dsscan.Tables("CHILD") Select row.Item(0)).Count
                    dvScan.DeleteSelectedPages()
                    Dim _drChanges As DataRow = dtChanges.NewRow

                    _drChanges(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    _drChanges(1) = ActionId.DeletePage
                    _drChanges(2) = 0
                    _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                    _drChanges(4) = 0
                    _drChanges(5) = strCurrentfilename
                    _drChanges(6) = iCurrtentPageID
                    _drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_delpg
                    dtChanges.Rows.Add(_drChanges)
                    SerialiseDataset()
                    ' enable_Disable_Import(0) runs after each page or document deletion, once the
                    ' dataset has been serialised.
                    enable_Disable_Import(0)
                    blnscanProf = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes pages through DeletePagesTillEnd after a Yes to message A321. At least one page must
    ''' be selected. ipagecnt is taken after the delete.
    ''' </summary>
    Private Sub tbtnDeletetillend_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeletetillend.ItemClick
        Try
            If dvScan.GetSelectedPageInfo.Count > 0 Then
                If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A321"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    tbtnUndo.Enabled = True
                    blnscanProf = False
                    dvScan.DeletePagesTillEnd()

                    ipagecnt = (From row In dsscan.Tables("CHILD") Select row.Item(0)).Count
                    Dim _drChanges As DataRow = dtChanges.NewRow

                    _drChanges(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    _drChanges(1) = ActionId.DeleteTillEnd
                    _drChanges(2) = 0
                    _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                    _drChanges(4) = 0
                    _drChanges(5) = strCurrentfilename
                    _drChanges(6) = iCurrtentPageID
                    _drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_delEnd
                    dtChanges.Rows.Add(_drChanges)
                    SerialiseDataset()
                    enable_Disable_Import(0)
                    blnscanProf = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected documents, from either the toolbar or the popup menu. Documents must be
    ''' selected and the viewer must be in document selection mode, and the user must confirm
    ''' message A320.
    ''' </summary>
    Private Sub tbtnDeleteDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeleteDoc.ItemClick , popDocDelete.ItemClick
        Try

            If dvScan.GetSelectedDocInfo.Count > 0 And dvScan.GetSelectionOn = DVImageViewer.DVViewer.SelectionOn.Documents Then
                If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A320"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    tbtnUndo.Enabled = True
                    blnscanProf = False


                    dvScan.DeleteSelectedDocuments()
                    ' After the deletion, the focused document's profile is loaded into the
                    ' property fields. blnupdating is True while these fields are filled and False
                    ' once they are done.
                    Dim selecteddoc As DVImageViewer.DVViewer.DocDetails = dvScan.GetFocusedDocInfo
                    blnupdating = True
                    ' Index 1 fills the batch fields from profpropbat using the focused DocId. Any
                    ' other index fills the simple fields from PropProfSim.
                    If rdgScanner.SelectedIndex = 1 Then
                        profpropbat.getFileDetailsprofiledata(selecteddoc.DocId)
                        txtBatDesc.Text = profpropbat.Desc
                        txtBatName.Text = profpropbat.FileName
                        ' The tree focus and GetSection_Batch both take the profile's folder path.
                        ' lkpBatSection gets its value only after these calls.
                        setTreeFocusNode(profpropbat.FolderPath)
                        GetSection_Batch(profpropbat.FolderPath)
                        lkpBatSection.EditValue = profpropbat.Sectionid
                    Else
                        PropProfSim.getFileDetailsprofiledata(selecteddoc.DocId)
                        txtSimDesc.Text = PropProfSim.Desc
                        txtSimFlNm.Text = PropProfSim.FileName
                        lkpSimSection.EditValue = PropProfSim.Sectionid
                    End If
                    blnupdating = False
                    Dim _drChanges As DataRow = dtChanges.NewRow

                    _drChanges(0) = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    _drChanges(1) = ActionId.DeleteDoc
                    _drChanges(2) = 0
                    _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                    _drChanges(4) = 0
                    _drChanges(5) = strCurrentfilename
                    _drChanges(6) = iCurrtentPageID
                    _drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_deldoc
                    dtChanges.Rows.Add(_drChanges)
                    SerialiseDataset()
                    enable_Disable_Import(0)
                    blnscanProf = True
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Merges the current document into the previous one. It needs only a MASTER row, asks for no
    ''' confirmation, and enables undo before the merge.
    ''' </summary>
    Private Sub tbtnMrgPrev_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMrgPrev.ItemClick, popbtndocMergeprev.ItemClick
        Try
            If dsscan.Tables("MASTER").Rows.Count > 0 Then
                tbtnUndo.Enabled = True
                blnscanProf = False
                ' The dvScan merge runs first. The log entry and serialisation follow, so they
                ' record the merged state.
                dvScan.MergeDocument(DVImageViewer.DVViewer.MergeTo.Previous)

                Dim _drChanges As DataRow = dtChanges.NewRow

                _drChanges(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                _drChanges(1) = ActionId.MergeDocPrev
                _drChanges(2) = 0
                _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                _drChanges(4) = 0
                _drChanges(5) = strCurrentfilename
                _drChanges(6) = iCurrtentPageID
                _drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_MrgPrev
                dtChanges.Rows.Add(_drChanges)
                SerialiseDataset()
                blnscanProf = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Merges with the next document using MergeTo.Nxt. It mirrors the merge-previous handler,
    ''' including clearing blnscanProf and setting it back.
    ''' </summary>
    Private Sub tbtnMrgNext_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMrgNext.ItemClick , popbtndocMergNext.ItemClick
        Try
            If dsscan.Tables("MASTER").Rows.Count > 0 Then
                tbtnUndo.Enabled = True
                blnscanProf = False
                dvScan.MergeDocument(DVImageViewer.DVViewer.MergeTo.Nxt)
                Dim _drChanges As DataRow = dtChanges.NewRow

                _drChanges(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                _drChanges(1) = ActionId.MergeDocNext
                _drChanges(2) = 0
                _drChanges(3) = "Scannerxml_" & dscounter & ".xml"
                _drChanges(4) = 0
                _drChanges(5) = strCurrentfilename
                _drChanges(6) = iCurrtentPageID
                _drChanges("ACTION NAME") = My.Resources.Scanner_dtchanges_act_mrgnxt
                dtChanges.Rows.Add(_drChanges)
                ' Serialising before blnscanProf returns to True means the flag is still False
                ' while the dataset is written.
                SerialiseDataset()
                blnscanProf = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


#End Region

#Region "Variable declarations for the control"

#End Region

End Class
