' Handles files and folders dropped onto the explorer grid, and keeps focus, editing and grouping
' state in step as the user moves around the grid. A drop picks one source in a fixed order: a
' tree node, files from the shell, an Outlook item, or the grid's own rows. Each source ends in
' clsFile.FilePaste after the drop target's row is focused. Shared flags such as blnDragOrCopy,
' blnFlagDragCopy, blnClickOnGrid and cutNode, along with clsFile.copyStr, carry the drop's intent
' into that paste. Focus changes are sent through objMain.Invoke so the UI update runs on the
' form's thread.
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraTreeList.Nodes
Imports MelranexBL.MelranexUserSettings.UserSettings
Imports DVCommon.ModMain
Partial Public Class clsGrid
    Implements IDisposable

    'Set drag/drop files variables
    Public Sub gdExplorer_DragDrop(sender As Object, e As DragEventArgs) Handles gdExplorer.DragDrop

        ' Only one of hitInfo and lvhitinfo is filled, depending on blnthumbnail, so every later
        ' branch must read the one that matches the active view or it will hit Nothing.
        Dim hitInfo As GridHitInfo = Nothing
        Dim lvhitinfo As LayoutViewHitInfo = Nothing

        Dim blnSave As Boolean
        Dim blnPaste As Boolean

        Dim mailList As New Hashtable

        Try
            ' Stays True for the whole drop, and the Finally block resets it on every exit path,
            ' including the early Exit Subs.
            blnDragOrCopy = True
            ' A Copy effect means copy, and anything else is a move; a move asks for confirmation
            ' and records cutNode before pasting.
            If e.Effect = DragDropEffects.Copy Then
                blnFlagDragCopy = True
            Else
                blnFlagDragCopy = False
            End If
            If blnthumbnail = True Then
                lvhitinfo = lvexplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            Else
                hitInfo = gvExplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            End If

            ' The Outlook branch writes the dropped stream into dropLocation, so the folder must
            ' exist before any branch runs.
            If Not System.IO.Directory.Exists(dropLocation) Then
                System.IO.Directory.CreateDirectory(dropLocation)
            End If
            ' Drop sources are tried in this order: tree nodes, Explorer files (not when
            ' MelranexFormat is present), Outlook virtual files, then an internal drag of grid
            ' rows.
            If (e.Data.GetDataPresent(GetType(TreeListNode))) = True Then
                Dim tree_node As TreeListNode
                Dim new_parent_node As TreeListNode

                ' Get the TreeNode from the data.
                tree_node = e.Data.GetData(GetType(TreeListNode))
                new_parent_node = objMain.trvExplorer.FocusedNode

                'For non-thumbnail view
                If blnthumbnail = False AndAlso hitInfo.RowHandle > 0 AndAlso gvExplorer.GetRowCellValue(hitInfo.RowHandle, "TAG") = "b" Then
                    If tree_node.Item("PATH") = gvExplorer.GetRowCellValue(hitInfo.RowHandle, "PATH") Then
                        XtraMessageBox.Show(objMain, Message("A58") & tree_node.GetDisplayText(0) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnDragOrCopy = False
                        Exit Sub
                    End If
                    'For thumbnail view
                ElseIf blnthumbnail = True AndAlso lvhitinfo.RowHandle > 0 AndAlso lvexplorer.GetRowCellValue(lvhitinfo.RowHandle, "TAG") = "b" Then
                    If tree_node.Item("PATH") = lvexplorer.GetRowCellValue(lvhitinfo.RowHandle, "PATH") Then
                        XtraMessageBox.Show(objMain, Message("A58") & tree_node.GetDisplayText(0) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnDragOrCopy = False
                        Exit Sub
                    End If
                    ' See if the target is a child of the source.
                ElseIf tree_node.ParentNode Is new_parent_node Then
                    XtraMessageBox.Show(objMain, Message("A58") & tree_node.GetDisplayText(0) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    blnDragOrCopy = False
                    Exit Sub
                End If

                ' Moving or copying only goes ahead when both the source and the destination tree
                ' roots are tagged "DV" or "LC"; any other root pair ends silently.
                Dim rootTag As Object = tree_node.RootNode.Tag
                If rootTag = "DV" OrElse rootTag = "LC" Then
                    Dim destinationTag As Object = new_parent_node.RootNode.Tag
                    If destinationTag = "DV" OrElse destinationTag = "LC" Then
                        If Not blnFlagDragCopy Then
                            If XtraMessageBox.Show(Message("A332"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If
                        clsFile.FileCutOrCopy(tree_node, False)

                        ' The row under the cursor becomes the paste target. A negative handle
                        ' (empty space or group row) or a row tagged "c" clears blnClickOnGrid, so
                        ' the paste does not treat the drop as landing on a grid row.
                        If blnthumbnail = True Then
                            lvexplorer.FocusedRowHandle = lvhitinfo.RowHandle
                            If lvhitinfo.RowHandle < 0 OrElse lvexplorer.GetRowCellValue(lvhitinfo.RowHandle, "TAG") = "c" Then
                                blnClickOnGrid = False
                            Else
                                blnClickOnGrid = True
                            End If
                        Else
                            gvExplorer.FocusedRowHandle = hitInfo.RowHandle
                            If hitInfo.RowHandle < 0 OrElse gvExplorer.GetRowCellValue(hitInfo.RowHandle, "TAG") = "c" Then
                                blnClickOnGrid = False
                            Else
                                blnClickOnGrid = True
                            End If

                        End If
                        ' Only a move records the source's parent as cutNode; a copy leaves
                        ' cutNode unchanged.
                        If blnFlagDragCopy = False Then
                            cutNode = tree_node.ParentNode
                        End If
                        clsFile.FilePaste()

                    End If
                End If
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) = True AndAlso Not e.Data.GetDataPresent("MelranexFormat") Then

                ' On a search tab there is no folder to paste into, so dropped shell files go
                ' through the import dialog with its filing choice fixed at index 1.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then

                    Dim arrImpFiles() As String = e.Data.GetData(DataFormats.FileDrop)

                    Dim al As New ArrayList
                    For Each strImpFile As String In arrImpFiles
                        al.Add(strImpFile)
                    Next

                    frmImport = New frmAddFileFolder("", False)
                    frmImport.rdgFiling.SelectedIndex = 1
                    frmImport.rdgFiling.Enabled = False
                    frmImport.GetSection()
                    ' Taken from the first dropped path before sorting. For example,
                    ' "C:\Docs\a.txt" gives 7, the index of the last backslash.
                    frmImport.intFolderPathLength = CShort(al.Item(0).ToString.LastIndexOf("\"))

                    WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)
                    WaitCursor()
                    'Build Public Variable containing import file list
                    al.Sort()

                    ' Profile-based additions and workflow are only filled when the dialog already
                    ' has a profile selected.
                    frmImport.AddFileFolder(al, Nothing)
                    If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                        frmImport.AddProfPro(False)
                        frmImport.FillWF()
                    End If

                    WaitDialogFormClose(False)
                    DefaultCursorSB()

                    frmImport.arrImpFilesFolders.AddRange(al)

                    ' blnActivate is raised only while objMain is activated and the modal import
                    ' dialog is open, then lowered again.
                    blnActivate = True
                    objMain.Activate()

                    frmImport.ShowDialog(objMain)
                    blnActivate = False

                    frmImport.Dispose()

                Else

                    Dim arrImpFiles() As String = e.Data.GetData(DataFormats.FileDrop)
                    ' The dropped paths become the paste source list, and the focused row picks
                    ' the destination.
                    ReDim clsFile.copyStr(arrImpFiles.Length)
                    clsFile.copyStr = arrImpFiles

                    If blnthumbnail = True Then
                        lvexplorer.FocusedRowHandle = lvhitinfo.RowHandle
                        If lvhitinfo.RowHandle < 0 OrElse lvexplorer.GetRowCellValue(lvhitinfo.RowHandle, "TAG") = "c" Then
                            blnClickOnGrid = False
                        Else
                            blnClickOnGrid = True
                        End If
                    Else
                        gvExplorer.FocusedRowHandle = hitInfo.RowHandle
                        If hitInfo.RowHandle < 0 OrElse gvExplorer.GetRowCellValue(hitInfo.RowHandle, "TAG") = "c" Then
                            blnClickOnGrid = False
                        Else
                            blnClickOnGrid = True
                        End If
                    End If

                    clsFile.FilePaste()

                End If
            ElseIf e.Data.GetDataPresent("FileGroupDescriptorW") = True AndAlso e.Data.GetDataPresent("FileContents") = True Then

                Dim isSuccess As Boolean = False
                ' Reads the stream for the dragged Outlook item or attachment, using the name from
                ' the FileGroupDescriptorW entry.
                Dim contentStream As Stream = CType(e.Data.GetData("FileContents", True), Stream)
                If contentStream IsNot Nothing Then
                    Dim fileName As String = GetFileNameFromDescriptorW(e.Data)
                    ' Path.GetFileName drops any folder part of the descriptor name, so the file
                    ' always lands directly in dropLocation and overwrites an existing file of the
                    ' same name.
                    Dim destinationfileName As String = Path.Combine(dropLocation, Path.GetFileName(fileName))

                    Dim mailFilePathcollection As New ArrayList

                    ' The Finally block only disposes the stream. A failure while writing still
                    ' goes to the outer handler, so the ReadOutlookItems fallback below runs only
                    ' when no stream was returned.
                    Try
                    Using fs As New FileStream(destinationfileName, FileMode.Create)

                        contentStream.CopyTo(fs)
                        Application.DoEvents()
                        contentStream.Close()
                        contentStream.Dispose()

                        ReDim clsFile.copyStr(0)
                        clsFile.copyStr(0) = destinationfileName
                        mailFilePathcollection.Add(destinationfileName)

                        ' Fills mailList with the identifiers of the message behind the saved
                        ' attachment, keyed so the FindMail loop below can match them.
                        ReadEntryIdStoreIdForOutlookAttachments(mailFilePathcollection, mailList)

                        blnPaste = True
                        ' blnSave marks that a file was written from the stream, which skips the
                        ' save-mode question below.
                        blnSave = True
                        isSuccess = True
                    End Using
                    Finally
                        contentStream.Dispose()
                    End Try

                End If

                ' With no stream available, the selected Outlook items are read directly, and each
                ' returned path becomes a paste source.
                If isSuccess = False Then
                    Dim mailFilePathcollection As New ArrayList
                    ReadOutlookItems(mailFilePathcollection, mailList)
                    ReDim clsFile.copyStr(mailFilePathcollection.Count)
                    clsFile.copyStr = mailFilePathcollection.ToArray(GetType(String))
                    isSuccess = True
                End If
                If isSuccess = True Then
                    If blnthumbnail = True Then
                        lvexplorer.FocusedRowHandle = lvhitinfo.RowHandle
                        If lvhitinfo.RowHandle < 0 OrElse lvexplorer.GetRowCellValue(lvhitinfo.RowHandle, "TAG") = "c" Then
                            blnClickOnGrid = False
                        Else
                            blnClickOnGrid = True
                        End If
                    Else
                        gvExplorer.FocusedRowHandle = hitInfo.RowHandle

                        If hitInfo.RowHandle < 0 OrElse gvExplorer.GetRowCellValue(hitInfo.RowHandle, "TAG") = "c" Then
                            blnClickOnGrid = False
                        Else
                            blnClickOnGrid = True
                        End If
                    End If
                    clsFile.FilePaste()

                    ' Mail handling only happens when the paste left entries in
                    ' mailEntryIdPathCollection.
                    If mailEntryIdPathCollection.Count > 0 Then

                        If blnSave = False Then
                            ' User setting 132 decides whether the message itself is saved
                            ' (blnPaste True) or only its attachments (False). The combined mode
                            ' asks each time, and cancelling the dialog falls back to saving the
                            ' message. An index other than 0 or 1 leaves blnPaste as it was.
                            Select Case objUserDefaults.GetTagCodeValue(132, Nothing)
                                Case OutlookDefaultEmailSaveModeList.EmailMsgOnly
                                    blnPaste = True
                                Case OutlookDefaultEmailSaveModeList.EmailAttachOnly
                                    blnPaste = False
                                Case OutlookDefaultEmailSaveModeList.EmailAttach_Msg
                                    Dim frmSaveMode As New frmSaveModeDecision
                                    If frmSaveMode.ShowDialog() = DialogResult.OK Then
                                        If frmSaveMode.rdgSaveModeOptions.SelectedIndex = 0 Then
                                            blnPaste = True
                                        ElseIf frmSaveMode.rdgSaveModeOptions.SelectedIndex = 1 Then
                                            blnPaste = False
                                        End If
                                    Else
                                        blnPaste = True
                                    End If
                                    frmSaveMode.Close()
                                    frmSaveMode.Dispose()
                            End Select

                        End If

                        ' Each mailList value holds two parts separated by "♠", and both are
                        ' passed to FindMail with the stored path. Keys missing from
                        ' mailEntryIdPathCollection are skipped.
                        For Each key As String In mailList.Keys
                            If mailEntryIdPathCollection.ContainsKey(key) Then
                                FindMail(blnPaste, mailList.Item(key).ToString.Split("♠")(0), mailList.Item(key).ToString.Split("♠")(1), mailEntryIdPathCollection.Item(key))
                            End If
                        Next

                    End If


                    ' Both collections are emptied so the next drop does not reuse this drop's
                    ' mail entries.
                    mailEntryIdPathCollection.Clear()
                    mailList.Clear()

                    ' The copies written for this drop are deleted after the paste. Delete errors
                    ' are ignored, so a locked file stays behind without stopping the drop.
                    Try
                        For Each strfile In clsFile.copyStr
                            If File.Exists(strfile) Then
                                File.Delete(strfile)
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                End If

            Else
                ' For an internal drag carrying MelranexFormat, any files listed under FileDrop
                ' are deleted. Errors, including a missing FileDrop list, are ignored.
                Try
                    If e.Data.GetDataPresent("MelranexFormat") = True Then
                        Dim arrImpFiles() As String = e.Data.GetData(DataFormats.FileDrop)
                        For Each strFile In arrImpFiles
                            If File.Exists(strFile) Then
                                File.Delete(strFile)
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try

                'Paste folder/file into explorer grid
                If blnthumbnail = False AndAlso Convert.ToString(gvExplorer.GetRowCellValue(hitInfo.RowHandle, gvExplorer.Columns("EXTENSION"))) = ".PDF" AndAlso Convert.ToString(gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("EXTENSION"))) = ".PDF" Then
                    objMain.AppendPDFFile(True, Path.GetFileName((gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, "PATH"))), gvExplorer.GetRowCellValue(hitInfo.RowHandle, gvExplorer.Columns("PATH")), gvExplorer.GetRowCellValue(hitInfo.RowHandle, gvExplorer.Columns("SEID")), gvExplorer.GetRowCellValue(hitInfo.RowHandle, gvExplorer.Columns("OWNERID")))
                Else
                    ' Otherwise the grid rows are treated as coming from the focused tree folder,
                    ' which becomes cutNode and the cut/copy source before the paste at the row
                    ' under the cursor.
                    Dim new_parent_node As TreeListNode
                    new_parent_node = objMain.trvExplorer.FocusedNode
                    cutNode = new_parent_node
                    Dim selectedRows() As Integer = gvExplorer.GetSelectedRows

                    Dim destinationTag As Object = new_parent_node.RootNode.Tag
                    If destinationTag = "LC" OrElse destinationTag = "DV" Then
                        If Not blnFlagDragCopy Then
                            If XtraMessageBox.Show(Message("A332"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If

                        clsFile.FileCutOrCopy(new_parent_node, False)
                        If blnthumbnail = True Then
                            lvexplorer.FocusedRowHandle = lvhitinfo.RowHandle
                        Else
                            gvExplorer.FocusedRowHandle = hitInfo.RowHandle
                        End If
                        clsFile.FilePaste()

                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            blnDragOrCopy = False
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the list and layout views. LockClearFilter stops the re-entry caused by setting
    ''' FocusedRowHandle inside this handler.
    ''' </summary>
    Private Sub gvExplorer_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles lvexplorer.FocusedRowChanged, gvExplorer.FocusedRowChanged
        Try
            If LockClearFilter = True Then
                Exit Sub
            End If
            Dim gv As ColumnView = TryCast(sender, ColumnView)
            ' A negative handle means a group row or no row, so focus goes back to the previous
            ' row. Integer.MinValue means there was no previous row, so focus falls back to row 0.
            If e.FocusedRowHandle < 0 Then
                LockClearFilter = True
                gv.FocusedRowHandle = If(e.PrevFocusedRowHandle = Integer.MinValue, 0, e.PrevFocusedRowHandle)
                LockClearFilter = False
            End If
            ' Each focus change resets the page count to 1 and then runs SetFocusCode through
            ' Invoke on the main form's thread.
            objMain.intNoOfPages = 1
            Dim d As Display = New Display(AddressOf SetFocusCode)
            objMain.Invoke(d)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets the editing state for the newly focused row. Nothing happens when the main form has
    ''' no active view.
    ''' </summary>
    Private Sub SetFocusCode()
        Try
            If objMain.gvActiveView Is Nothing Then
                Exit Sub
            End If
            blnRename = False
            objMain.gvActiveView.OptionsBehavior.Editable = False
            ' Selection inversion is only turned off for a GridView because the layout view has no
            ' such option.
            If TypeOf objMain.gvActiveView Is GridView Then
                DirectCast(objMain.gvActiveView, GridView).OptionsSelection.InvertSelection = False
            End If

            ' The version grid is only enabled when the focused row's DOCTYPE is "0".
            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "DOCTYPE") <> "0" Then
                objMain.gdVersion.Enabled = False
            Else
                objMain.gdVersion.Enabled = True
            End If
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Any mouse press marks the click as being on the grid. Header grouping only applies in list
    ''' view.
    ''' </summary>
    Private Sub gvExplorer_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles gvExplorer.MouseDown, lvexplorer.MouseDown
        Try
            blnClickOnGrid = True
            If blnthumbnail = False Then
                Dim gv As GridView = TryCast(sender, GridView)
                Dim hi As GridHitInfo = New GridHitInfo
                hi = gv.CalcHitInfo(New Point(e.X, e.Y))
                ' Only a left click on a column header goes on; clicks on cells, group rows or
                ' empty space return here.
                If hi.HitTest <> GridHitTest.Column Then Return
                If e.Button <> MouseButtons.Left Then Return

                Dim strStatusName As String = hi.Column.ColumnType.ToString()
                ' A DateTime column not yet grouped replaces a single existing grouping and
                ' becomes the only group, split into date ranges with all groups expanded. A click
                ' on any other header removes all grouping.
                If strStatusName = "System.DateTime" Then
                    If hi.Column.GroupIndex = -1 Then
                        If gv.GroupCount = 1 Then
                            gv.ClearGrouping()
                        End If
                        hi.Column.Group()
                        hi.Column.GroupInterval = ColumnGroupInterval.DateRange
                        gv.ExpandAllGroups()
                        'Sub Group group into descending Order
                        DirectCast(gv.DataSource, DataView).Table.DefaultView.Sort = "TAG," & hi.Column.FieldName & " desc"
                    End If
                Else
                    gv.ClearGrouping()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

End Class
