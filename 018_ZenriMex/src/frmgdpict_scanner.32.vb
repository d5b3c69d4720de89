' Applies the crop rectangle selected in the viewer to every scanned page, and keeps the scan
' dataset, change log and profile fields in step with the viewer. The crop handler reloads each
' page from its file into the shared Main_image_id slot and logs one change row per cropped page.
' It then hands the cropped page IDs to dvScan and redisplays the first page after the one that
' was current. The profile handlers pass audit and column-save events from both profile controls
' on to AddEvent and save_propval_column. The paste and name-validation handlers copy document
' names, folders and sections between the MASTER table, dvScan and the profile controls, and each
' handler logs any exception, showing it only when show_error is set.
Imports System.Windows.Forms
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing.Imaging
Imports System
Imports System.DirectoryServices
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports System.Drawing.Printing
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports DvScanCleanup
Imports DVProgress
Imports DVImageViewer
Imports Microsoft.Win32
Imports MelraNexApp.DVConstants
Imports MelraNexApp.DVEnumerations
Imports MelraNexApp.DVVariables
Imports System.ComponentModel.Composition.Hosting
Imports System.Linq
Imports MelraNexApp.MelraNex
Imports DVCommon

Imports GdPicture
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Clipboard
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing.PrinterSettings
Imports Microsoft.Win32.RegistryKey
Imports System.Data
Imports ProfileProperty
Imports RecordManagement.ModCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    'GdViewer

    Private Sub tbtnApplytoallcrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnApplytoallcrop.ItemClick
        Dim iPageid As String
        ' Collects the IDs of the pages that were actually cropped, for dvScan.UpdateImage.
        Dim lst As New ArrayList
        Try

            ' The rectangle is read once, in document coordinates, into the form fields x1, y1, wd
            ' and ht1, and those same values are applied to every page below.
            GdViewer1.GetRectCoordinatesOnDocument(x1, y1, wd, ht1)

            ' Captured before the loop because the loop overwrites iCurrtentPageID; it later
            ' decides which page is shown once cropping ends.
            iPageid = CStr(iCurrtentPageID)

            Dim sfilenm As String
            sfilenm = strCurrentfilename

            For Each drchanges As DataRow In dsscan.Tables("CHILD").Rows
                ' Set inside the loop, so Undo becomes enabled whenever CHILD has at least one
                ' row.
                tbtnUndo.Enabled = True

                ' Only one page image is held at a time: the previous one is released before the
                ' next file is loaded into Main_image_id.
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)

                iCurrtentPageID = CInt(drchanges("PAGEID"))
                strCurrentfilename = CStr(drchanges("FILENAME"))
                Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)


                ' A zero ID means the file could not be loaded, so that page is left uncropped,
                ' gets no change row and is not added to lst.
                If Main_image_id <> 0 Then
                    oGdPictureImaging.Crop(Main_image_id, x1, y1, wd, ht1)

                    Dim dr As DataRow
                    dr = dtChanges.NewRow

                    ' PKID and pkChangeid advance together: if pkChangeid is 4 and three pages
                    ' load, the rows get 5, 6 and 7 and pkChangeid ends at 7.
                    dr("PKID") = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    dr("ACTIONID") = ActionId.Crop
                    dr("VIEWMODE") = 1
                    ' DSNAME is built from dscounter, which does not change in this loop, so every
                    ' row from one click carries the same name.
                    dr("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                    dr("UNDOFLAG") = 0
                    dr("CURRENT_PAGENAME") = strCurrentfilename
                    dr("PAGEID") = iCurrtentPageID
                    dr("ACTION NAME") = My.Resources.Scanner_dtChanges_act_crop
                    dtChanges.Rows.Add(dr)

                    ' Runs once per cropped page, while Main_image_id still holds that page and
                    ' before the next one is loaded.
                    ShowPageAfterChanges()
                    lst.Add(iCurrtentPageID)

                End If


            Next
            ' Crop mode ends here: the crop bar is hidden and the viewer goes back to the default
            ' mouse mode.
            BarCrop.Visible = False
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeDefault

            ' dvScan receives only the page IDs that loaded and were cropped.
            dvScan.UpdateImage(lst)
            GdViewer1.ClearRect()
            ' Selects the pages whose PAGEID is greater than the page that was current when the
            ' button was clicked.
            Dim qrscorrect As EnumerableRowCollection(Of DataRow) = From res In dsscan.Tables("CHILD") Select res Where CInt(res.Item("PAGEID")) > iPageid

            ' If the clicked page was the last one, no page is reloaded here.
            If qrscorrect.Count > 0 Then
                ' Releases the last page image loaded by the crop loop before Main_image_id is
                ' reused.
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                For Each drimage As DataRow In qrscorrect
                    strCurrentfilename = CStr(drimage.Item("FILENAME"))
                    Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                    If Main_image_id <> 0 Then


                        GdViewer1.CloseDocument()
                        GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                    End If
                    ' Exit For sits outside the If, so only the first later page is tried; if it
                    ' fails to load, no page is displayed.
                    Exit For
                Next
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "Profile Property"

#Region "Batch Profile"

    Private Sub profpropbat_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles profpropbat.AuditTrailProfileProperty
        Try
            ' Both profile controls route audit events the same way: each becomes a ProfileChanged
            ' entry for e.fid with access level Access and a final argument of 2.
            AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub profpropbat_SavePropertyColumns(ByVal fid As String, ByVal dt As System.Data.DataTable) Handles profpropbat.SavePropertyColumns
        Try
            ' Saves the property-column table that the batch profile control hands over for file
            ' fid.
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Simple Profile"

    Private Sub PropProfSim_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles PropProfSim.AuditTrailProfileProperty
        Try
            ' Mirrors the batch audit handler for the simple profile control.
            AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub PropProfSim_SavePropertyColumns(ByVal fid As String, ByVal dt As System.Data.DataTable) Handles PropProfSim.SavePropertyColumns
        Try
            ' Uses the same save path as the batch profile.
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#End Region

    Private Sub trvBatLocation_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' Right arrow expands the focused node; Left collapses it if it is expanded, and
            ' otherwise moves focus to its parent.
            If e.KeyCode = Keys.Right Then
                trvBatLocation.FocusedNode.Expanded = True
            ElseIf e.KeyCode = Keys.Left Then
                If trvBatLocation.FocusedNode.Expanded Then
                    trvBatLocation.FocusedNode.Expanded = False
                Else
                    ' A root node has no parent, so Left on a collapsed root does nothing.
                    If trvBatLocation.FocusedNode.ParentNode Is Nothing = False Then
                        trvBatLocation.SetFocusedNode(trvBatLocation.FocusedNode.ParentNode)
                    End If
                End If
            End If
        Catch ex As Exception
            ' With no focused node, the FocusedNode access throws and control lands here.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dvScan_PasteOperationPerformed(updatedNewDocId As Integer) Handles dvScan.PasteOperationPerformed
        Try
            ' iDocucnt holds the last document ID handled, so a repeated paste into the same
            ' document skips the profile refresh.
            If iDocucnt <> updatedNewDocId Then

                ' While blnscanProf is False, the name Validating handlers skip their MASTER and
                ' profile updates.
                blnscanProf = False
                Dim dr = (From x In dsscan.Tables("MASTER") Where x.Item("DOCID") = updatedNewDocId Select x)
                For Each drx As DataRow In dr
                    Dim sFilename As String
                    sFilename = drx.Item("DOCNAME").ToString

                    Dim strFolder As String

                    ' A PATH of "DV" is replaced by strfolderid; any other node gives its PATH as
                    ' the folder directly.
                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                        strFolder = strfolderid
                    Else
                        strFolder = CStr(trvBatLocation.FocusedNode("PATH"))
                    End If

                    ' Writes the pasted document's name, folder, section and current description
                    ' into the batch profile, then reads it back so the form fields show the
                    ' stored values.
                    profpropbat.setFiledetailsprofiledata(updatedNewDocId.ToString, sFilename, strFolder, section, txtBatDesc.EditValue, "", ProfileProperty.ProfileProperty.OCRProf.Form, "")
                    profpropbat.getFileDetailsprofiledata(CStr(updatedNewDocId))
                    txtBatDesc.Text = profpropbat.Desc
                    txtBatName.Text = profpropbat.FileName
                    setTreeFocusNode(profpropbat.FolderPath)
                    ' The section list for the profile's folder is loaded first, and only then is
                    ' the section ID set.
                    GetSection_Batch(profpropbat.FolderPath)
                    lkpBatSection.EditValue = profpropbat.Sectionid
                Next
            End If
            ' Updated on every call, including when the ID matched or no MASTER row has it.
            iDocucnt = updatedNewDocId

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtSimFlNm_Validating(sender As Object, e As CancelEventArgs)
        Dim arrdoc As New ArrayList
        Try
            ' Nine characters trigger the check: | / \ : ? * < > and the double quote.
            If txtSimFlNm.Text.Contains("|") = True OrElse txtSimFlNm.Text.Contains("/") = True OrElse txtSimFlNm.Text.Contains("\") = True OrElse txtSimFlNm.Text.Contains(":") = True OrElse txtSimFlNm.Text.Contains("?") = True OrElse txtSimFlNm.Text.Contains("*") = True OrElse txtSimFlNm.Text.Contains("<") = True OrElse txtSimFlNm.Text.Contains(">") = True OrElse txtSimFlNm.Text.Contains("""") = True Then
                ' The text is stripped, the user is told which characters are barred, and e.Cancel
                ' keeps focus in the box.
                txtSimFlNm.Text = RemoveSpecialChars(txtSimFlNm.Text.Trim)
                XtraMessageBox.Show(Me, Message("A305") & " - /\"":*?<>|", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If
            ' Only the first MASTER row is renamed, and this runs even after a cancelled check,
            ' using the already-stripped text.
            If blnscanProf Then
                If dsscan.Tables("MASTER").Rows.Count > 0 Then
                    Dim drmaster As DataRow = dsscan.Tables("MASTER").Rows.Item(0)
                    drmaster("DOCNAME") = RemoveUnreadablechrs(txtSimFlNm.Text.Trim)
                    ' AcceptChanges commits the edit, so the row is no longer marked as modified.
                    dsscan.Tables("MASTER").AcceptChanges()
                    ' Keeps the viewer's document name equal to the stored DOCNAME.
                    dvScan.UpdateDocumentName(CInt(drmaster("DOCID")), CStr(drmaster("DOCNAME")))

                    ' The simple profile always gets strfolderid as its folder, whereas the batch
                    ' handler reads the folder from the tree.
                    PropProfSim.setFiledetailsprofiledata(CStr(drmaster("DOCID")), RemoveUnreadablechrs(txtSimFlNm.Text), strfolderid, lkpSimSection.EditValue, RemoveUnreadablechrs(txtSimDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.Form, "")
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub txtBatName_Validating(sender As Object, e As CancelEventArgs) Handles txtBatName.Validating
        Dim arrdoc As New ArrayList
        Try
            ' While blnupdating is True, nothing is checked or written.
            If blnupdating = True Then Exit Sub
            ' Unlike the simple handler, here the character check also runs only when blnscanProf
            ' is set.
            If blnscanProf Then
                If txtBatName.Text.Contains("|") = True OrElse txtBatName.Text.Contains("/") = True OrElse txtBatName.Text.Contains("\") = True OrElse txtBatName.Text.Contains(":") = True OrElse txtBatName.Text.Contains("?") = True OrElse txtBatName.Text.Contains("*") = True OrElse txtBatName.Text.Contains("<") = True OrElse txtBatName.Text.Contains(">") = True OrElse txtBatName.Text.Contains("""") = True Then
                    txtBatName.Text = RemoveSpecialChars(txtBatName.Text.Trim)
                    XtraMessageBox.Show(Me, Message("A305") & " - /\"":*?<>|", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
                End If
                ' The rename targets the document focused in dvScan; if no document is focused,
                ' only the character check runs.
                Dim fInfo As DVImageViewer.DVViewer.DocDetails = dvScan.GetFocusedDocInfo
                If fInfo IsNot Nothing Then
                    Dim dr = (From x In dsscan.Tables("MASTER") Where x.Item("DOCID") = fInfo.DocId Select x)
                    Dim strFolder As String
                    For Each drx As DataRow In dr
                        ' Exit For stops after the first MASTER row with that DOCID.
                        drx.Item("DOCNAME") = RemoveUnreadablechrs(txtBatName.Text.Trim)
                        dsscan.Tables("MASTER").AcceptChanges()
                        Exit For
                    Next
                    dvScan.UpdateDocumentName(fInfo.DocId, RemoveUnreadablechrs(txtBatName.Text.Trim))
                    If trvBatLocation.FocusedNode("PATH") = "DV" Then
                        strFolder = strfolderid
                    Else
                        strFolder = CStr(trvBatLocation.FocusedNode("PATH"))
                    End If
                    ' The folder comes from the focused tree node, mapped as in the paste handler.
                    profpropbat.setFiledetailsprofiledata(CStr(fInfo.DocId), RemoveUnreadablechrs(txtBatName.Text), strFolder, lkpBatSection.EditValue, RemoveUnreadablechrs(txtBatDesc.EditValue), "", ProfileProperty.ProfileProperty.OCRProf.Form, "")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
