' Handles the toolbar, grid, tree and editor events of the watch-folder filing form, as one
' partial piece of the frmWatchFolderFiling class. Deletion runs from tbtnDelete through
' DeleteWatchFolder, which either moves local items to the recycle bin or calls a stored procedure
' for server items. DeleteWatchFolder then refreshes the tree, the grid and the per-folder counts
' kept in arrwf. The flag blnWFClickGrid, set by the grid's key and mouse handlers, decides
' whether an action works on the selected grid rows or on the focused tree node. Edits to the file
' name, batch section and description feed SetFiledata, which pushes the current values into
' ProfPropWF unless blnUpdating is set.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports System.IO
Imports dvClient
Imports dvAttachment
Imports DVCommon

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Keeps the page indicator in step with the viewer by calling ShowPageNo each time a page is
    ''' displayed.
    ''' </summary>
    Private Sub GdViewer1_PageDisplayed() Handles GdViewerWatchFolder.PageDisplayed
        Try
            ShowPageNo()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub tbtnNextPict_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPict.ItemClick
        Try

            ' MoveFileTo receives "N" here and "P" in the previous-picture handler; that letter is
            ' all these buttons pass it.
            Call MoveFileTo("N")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub
    Private Sub tbtnPrevPict_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPict.ItemClick
        Try

            Call MoveFileTo("P")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub
    Private Sub tbtnDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelete.ItemClick
        Try
            If blnWFClickGrid = True Then
                ' Grid mode: the selected rows are deleted unless the focused tree node is tagged
                ' "LW" or "SW".
                If Not (trvWF.FocusedNode.Tag = "LW" OrElse trvWF.FocusedNode.Tag = "SW") Then
                    Call DeleteWatchFolder()
                End If
            Else
                ' Tree mode: the focused node itself is deleted, so a node without a parent, or
                ' whose parent is tagged "LW" or "SW", is left alone.
                If Not (trvWF.FocusedNode.ParentNode Is Nothing OrElse trvWF.FocusedNode.ParentNode.Tag = "LW" OrElse trvWF.FocusedNode.ParentNode.Tag = "SW") Then
                    Call DeleteWatchFolder()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recounts files for each child of the first top-level tree node. Each child's Tag becomes a
    ''' key in arrwf, seeded with 0 only when missing, so an existing count is not reset here. One
    ''' thread per folder runs GetTotalFiles with a FileCount built from the node's WFPATH cell.
    ''' threadFileCount keeps only the last thread started, and the tree refresh at the end does not
    ''' wait for any of them.
    ''' </summary>
    Private Sub Refresh_Count_LW()

        Try
            Dim i As Integer
            For i = 0 To trvWF.Nodes.Item(0).Nodes.Count - 1

                If arrwf.Contains(trvWF.Nodes.Item(0).Nodes.Item(i).Tag) = False Then
                    arrwf.Add(trvWF.Nodes.Item(0).Nodes.Item(i).Tag, 0)
                End If

                Dim obj As New FileCount
                obj.Path = New DirectoryInfo(trvWF.Nodes.Item(0).Nodes.Item(i)("WFPATH"))
                obj.ID = trvWF.Nodes.Item(0).Nodes.Item(i).Tag
                obj.RootNode = trvWF.Nodes.Item(0).Nodes.Item(i)("WFPATH")
                threadFileCount = New System.Threading.Thread(AddressOf GetTotalFiles)
                threadFileCount.Start(obj)
            Next
            trvWF.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Recounts each child of the second top-level tree node synchronously from the database: the
    ''' number of WATCHFILEFOLDERSTRUCTURE rows whose WFID equals the node Tag and whose FFSIZE is
    ''' not zero. The count overwrites an existing arrwf entry or is added as a new one, so repeated
    ''' calls never add a duplicate key.
    ''' </summary>
    Private Sub Refresh_Count_SW()

        Try
            Dim i As Integer
            Dim count As Integer
            For i = 0 To trvWF.Nodes.Item(1).Nodes.Count - 1

                count = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM [WATCHFILEFOLDERSTRUCTURE] WHERE WFID=" & trvWF.Nodes.Item(1).Nodes.Item(i).Tag & " AND FFSIZE<>0", False)

                If arrwf.Contains(trvWF.Nodes.Item(1).Nodes.Item(i).Tag) = True Then
                    arrwf.Item(trvWF.Nodes.Item(1).Nodes.Item(i).Tag) = count
                Else
                    arrwf.Add(trvWF.Nodes.Item(1).Nodes.Item(i).Tag, count)
                End If
            Next
            trvWF.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub


    'Manages the DeleteWatchFolder for the watch folder class.
    Private Function DeleteWatchFolder() As Boolean

        ' strFilePath collects the paths to act on; for the recycle-bin branch it can hold several
        ' paths, each ended by a null character.
        Dim strFilePath As String
        Dim strGrdPath As String
        Dim selectedRows As Int32()
        ' Tracks whether the wait dialog was opened, so the Catch block closes it only in that
        ' case.
        Dim blnWaitShown As Boolean = False

        Try

            ' The focused node's WFSTATUS picks the branch: False moves items to the recycle bin,
            ' True removes them through the server stored procedure after confirmation. Only the
            ' early exits, taken when GetSelectedRows gives Nothing, return True; every other path
            ' returns the Function's default False.
            If trvWF.FocusedNode.Item("WFSTATUS") = False Then
                If blnWFClickGrid = True Then
                    selectedRows = gvFiledata.GetSelectedRows()
                    If selectedRows Is Nothing Then
                        Return True
                    End If
                    Dim i As Int16
                    ' Rows whose PATH is DBNull are skipped. Two rows with paths C:\A\x.pdf and
                    ' C:\A\y.pdf give "C:\A\x.pdf" & null & "C:\A\y.pdf" & null, which is passed
                    ' in a single call.
                    For i = 0 To selectedRows.Length - 1
                        If Not (gvFiledata.GetRowCellValue(selectedRows(i), gvFiledata.Columns("PATH")) Is DBNull.Value) Then
                            strFilePath = strFilePath & gvFiledata.GetRowCellValue(selectedRows(i), gvFiledata.Columns("PATH")) & vbNullChar
                            strGrdPath = String.Format("{0}@{1}", gvFiledata.GetRowCellValue(selectedRows(i), gvFiledata.Columns("PATH")), strGrdPath)
                        End If

                    Next
                Else
                    strFilePath = trvWF.FocusedNode("WFPATH").ToString & vbNullChar
                    strGrdPath = trvWF.FocusedNode("WFPATH")
                End If

                ' The tree, the LW counts and the grid are refreshed only when the move reports
                ' success; the parent node is refreshed because in tree mode the focused node
                ' itself is the one removed.
                If (SHFileOperation.MoveToRecycleBin(strFilePath)) Then
                    RefreshWFLocal(trvWF.FocusedNode.ParentNode)
                    Refresh_Count_LW()
                    FillWFGrid()
                End If

            ElseIf trvWF.FocusedNode.Item("WFSTATUS") Then
                ' Server items are removed only after the user answers Yes to message A45.
                If XtraMessageBox.Show(Me, Message("A45"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    If blnWFClickGrid = True Then
                        Dim i As Int16
                        selectedRows = gvFiledata.GetSelectedRows()
                        If selectedRows Is Nothing Then
                            Return True
                        End If
                        WaitDialogFrm(Nothing, Nothing)
                        blnWaitShown = True
                        ' Each row is handled on its own. The stored procedure gets FILEPATH as
                        ' the full path and FLDRPATH as its directory, so C:\Scan\a.pdf gives
                        ' C:\Scan. Rows whose ID starts with "WF" or "WD" make the same call, and
                        ' rows with any other ID prefix are skipped.
                        For i = 0 To selectedRows.Length - 1

                            If Not (gvFiledata.GetRowCellValue(selectedRows(i), gvFiledata.Columns("PATH")) Is DBNull.Value) Then
                                strFilePath = gvFiledata.GetRowCellValue(selectedRows(i), gvFiledata.Columns("PATH"))
                                strGrdPath = gvFiledata.GetRowCellValue(selectedRows(i), gvFiledata.Columns("PATH")) & "@"
                                If (gvFiledata.GetRowCellValue(selectedRows(i), "ID").ToString().StartsWith("WF") = True) Then

                                    Dim alcoltoupdate As New ArrayList
                                    Dim alvaltoupdate As New ArrayList


                                    alcoltoupdate.Add("FILEPATH")
                                    alcoltoupdate.Add("FLDRPATH")

                                    alvaltoupdate.Add(strFilePath)
                                    alvaltoupdate.Add(IO.Path.GetDirectoryName(strFilePath))

                                    objDB.storeProcedureNonQuery("DELETEFILEFOLDER_WFSERVER", alcoltoupdate, alvaltoupdate)

                                ElseIf (gvFiledata.GetRowCellValue(selectedRows(i), "ID").ToString().StartsWith("WD") = True) Then

                                    Dim alcoltoupdate As New ArrayList
                                    Dim alvaltoupdate As New ArrayList


                                    alcoltoupdate.Add("FILEPATH")
                                    alcoltoupdate.Add("FLDRPATH")

                                    alvaltoupdate.Add(strFilePath)
                                    alvaltoupdate.Add(IO.Path.GetDirectoryName(strFilePath))

                                    objDB.storeProcedureNonQuery("DELETEFILEFOLDER_WFSERVER", alcoltoupdate, alvaltoupdate)

                                End If


                            End If
                        Next i
                        ' The focused folder node and the grid are refreshed once after the loop
                        ' rather than per row, and then the wait dialog is closed.
                        Call RefershWatchFolder(trvWF.FocusedNode)
                        Call FillWFGrid()
                        WaitDialogFormClose(True)
                    Else
                        WaitDialogFrm(Nothing, Nothing)
                        blnWaitShown = True
                        strFilePath = trvWF.FocusedNode("WFPATH").ToString
                        strGrdPath = trvWF.FocusedNode("WFPATH")
                        Dim alcoltoupdate As New ArrayList
                        Dim alvaltoupdate As New ArrayList


                        alcoltoupdate.Add("FILEPATH")
                        alcoltoupdate.Add("FLDRPATH")

                        alvaltoupdate.Add(strFilePath)
                        alvaltoupdate.Add(IO.Path.GetDirectoryName(strFilePath))

                        objDB.storeProcedureNonQuery("DELETEFILEFOLDER_WFSERVER", alcoltoupdate, alvaltoupdate)

                        ' Focus moves to the parent before refreshing, since the deleted folder's
                        ' node was the one focused.
                        trvWF.FocusedNode = trvWF.FocusedNode.ParentNode
                        Call RefershWatchFolder(trvWF.FocusedNode)
                        Call FillWFGrid()
                        WaitDialogFormClose(True)
                    End If

                    ' Server-side counts are recomputed after both grid and tree deletions, but
                    ' only after a Yes answer.
                    Call Refresh_Count_SW()
                End If
            End If

        Catch ex As Exception
            ' Closes the wait dialog if the failure came after it was shown, so it is not left on
            ' screen.
            If blnWaitShown Then
                WaitDialogFormClose(True)
            End If
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    Private Sub gvFiledata_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvFiledata.KeyUp
        Try
            ' Marks the grid as the source for the delete button, so tbtnDelete acts on the
            ' selected rows rather than on the tree node.
            blnWFClickGrid = True
            ' The watch-folder group is disabled while a node tagged SW or LW is focused in the
            ' tree.
            If trvWF.FocusedNode.Tag = "SW" OrElse trvWF.FocusedNode.Tag = "LW" Then
                grpWF.Enabled = False
            Else
                grpWF.Enabled = True
            End If

            ' This only enables the filing button; nothing here disables it when the selection
            ' empties or the location tag is "DV".
            If gvFiledata.SelectedRowsCount > 0 And trvFilingLoc.FocusedNode.Tag <> "DV" Then
                btnFilling.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvFiledata_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvFiledata.MouseUp
        Try
            blnWFClickGrid = True
            If trvWF.FocusedNode.Tag = "SW" OrElse trvWF.FocusedNode.Tag = "LW" Then
                grpWF.Enabled = False
            Else
                grpWF.Enabled = True
            End If

            ' A negative row handle means no data row is focused, so the file-name editor keeps
            ' its state. A focused row with TAG "b" disables the file-name editor, and any other
            ' row enables it.
            If gvFiledata.FocusedRowHandle >= 0 Then
                If gvFiledata.GetFocusedRowCellValue("TAG") = "b" Then
                    mruFlnmWF.Enabled = False
                Else
                    mruFlnmWF.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub mnuNewLWFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuNewLWFolder.ItemClick
        Try
            ' The dialog is modal, so the tree and grid are refreshed only after it closes. It is
            ' then disposed, because ShowDialog does not dispose the form on close.
            Dim NewLocalWF As New frmLocalWFSetting(False, Nothing)
            NewLocalWF.ShowDialog()
            Call RefershWatchFolder(trvWF.FocusedNode)
            Call FillWFGrid()
            NewLocalWF.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub mnuViewLWFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuViewLWFolder.ItemClick
        Try
            ' As with the new-folder dialog, the refresh waits for the modal list to close, since
            ' folders may have been changed there.
            Dim LocalWFList As New frmLocalWFList()
            LocalWFList.ShowDialog()
            Call RefershWatchFolder(trvWF.FocusedNode)
            Call FillWFGrid()
            LocalWFList.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub trvFilingLoc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvFilingLoc.KeyUp
        Try
            ' A pending rename mode ends on any key release: editing is switched off for the tree
            ' and its first two columns, and InvertSelection is set.
            If blnRename_trvFillingLoc = True Then
                trvFilingLoc.OptionsBehavior.Editable = False
                trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = False
                trvFilingLoc.OptionsSelection.InvertSelection = True
                blnRename_trvFillingLoc = False
            End If
            ' preNode records the node that is focused after every key release, whatever the key.
            Me.preNode = trvFilingLoc.FocusedNode
            ' Right expands the focused node. Left collapses it if it is expanded, otherwise moves
            ' focus to its parent, and does nothing at a top-level node.
            If (e.KeyCode = Keys.Right) Then
                trvFilingLoc.FocusedNode.Expanded = True
            ElseIf (e.KeyCode = Keys.Left) Then
                If trvFilingLoc.FocusedNode.Expanded Then
                    trvFilingLoc.FocusedNode.Expanded = False
                ElseIf Not (trvFilingLoc.FocusedNode.ParentNode Is Nothing) Then
                    trvFilingLoc.SetFocusedNode(trvFilingLoc.FocusedNode.ParentNode)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub trvFilingLoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvFilingLoc.LostFocus

    End Sub
    Private Sub ProfPropWF_gotfocus_profile(ByVal sender As Object) Handles ProfPropWF.gotfocus_profile
        Try

            ' The sender is stored in focusedcontrol only while blnZoneOCR is True; otherwise the
            ' earlier value is kept.
            If blnZoneOCR = True Then

                focusedcontrol = sender

            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs on Validating despite its name. The length check uses the trimmed text before invalid
    ''' characters are removed. Both messages are informational: validation is not cancelled, and
    ''' the cleaned text is still written back.
    ''' </summary>
    Private Sub mruflnmwf_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mruFlnmWF.Validating
        Try
            Dim fileName As String = mruFlnmWF.Text.Trim

            If fileName.Length > maxFlFldrCharLen Then
                XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                mruFlnmWF.Focus()

            End If
            If (Checkstring(fileName, "/\:*?<>|" & Chr(34))) Then
                XtraMessageBox.Show(Message("A62") & vbNewLine & ("\/:*?<>|" & Chr(34) & " "), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Strips every character that Path.GetInvalidFileNameChars reports, so Q1:report?
            ' becomes Q1report. The extension is added later in SetFiledata from mruFlnmWF.Tag.
            Dim invalidChar As Char() = Path.GetInvalidFileNameChars()
            For Each c As Char In invalidChar
                fileName = fileName.Replace(c, "")
            Next
            mruFlnmWF.Text = fileName
            ' SetFiledata is skipped while blnUpdating is set, here and in the other editor
            ' handlers.
            If Not blnUpdating Then
                SetFiledata()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Also runs on Validating, pushing the batch description into the profile data once the editor
    ''' is left.
    ''' </summary>
    Private Sub txtBatDesc_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBatDesc.Validating
        Try
            If Not blnUpdating Then
                SetFiledata()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub txtBatDesc_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBatDesc.GotFocus
        Try
            ' Like the profile control's handler, this records the description box as
            ' focusedcontrol only in zone OCR mode.
            If blnZoneOCR = True Then

                focusedcontrol = sender

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub txtBatDesc_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBatDesc.LostFocus

    End Sub
    Private Sub mruflnmwf_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Unlike the text editors, this fires on every value change, not on validation.
    ''' </summary>
    Private Sub lkpBatSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkpBatSection.EditValueChanged
        Try
            If Not blnUpdating Then
                SetFiledata()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lkpBatSection_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkpBatSection.LostFocus

    End Sub

    ''' <summary>
    ''' Sends the current filing values to ProfPropWF. The file name is the trimmed editor text plus
    ''' the extension of the path held in mruFlnmWF.Tag, so text Invoice with Tag C:\in\scan.pdf
    ''' gives Invoice.pdf.
    ''' </summary>
    Private Sub SetFiledata()
        Try
            ' Index 0 needs a filing location other than "DV", a focused grid PATH and a Tag that
            ' is not Nothing, and it passes the location's PATH; if any of these is missing,
            ' nothing is sent.
            If rdgFiling.SelectedIndex = 0 Then
                If trvFilingLoc.FocusedNode("PATH") <> "DV" AndAlso Not gvFiledata.GetFocusedRowCellValue("PATH") Is Nothing AndAlso Not mruFlnmWF.Tag Is Nothing Then
                    ProfPropWF.setFiledetailsprofiledata(gvFiledata.GetFocusedRowCellValue("PATH"), mruFlnmWF.Text.Trim & Path.GetExtension(mruFlnmWF.Tag), trvFilingLoc.FocusedNode("PATH"), lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperty.ProfileProperty.OCRProf.NoOCR, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                End If
            ElseIf ProfPropWF.ProfileId <> "" Then
                ' Any other index sends data only when a profile is chosen, and it passes an empty
                ' location string instead of the tree's PATH.
                ProfPropWF.setFiledetailsprofiledata(gvFiledata.GetFocusedRowCellValue("PATH"), mruFlnmWF.Text.Trim & Path.GetExtension(mruFlnmWF.Tag), "", lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperty.ProfileProperty.OCRProf.NoOCR, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
