' Pastes files and folders into the repository tree. The items can come from the Windows
' clipboard, from a drag and drop, or from the application's own cut, copy and drag lists. One
' shared method reads the destination from the focused tree node or grid row and checks rights and
' restrictions. It then takes one of three routes: outside paths go through the frmAddFileFolder
' import dialog; moves go through cutDS and CutPastFileFolder; copies gather rows with
' FillContainer and GetFolderFile and then call UploadFile. Control depends on shared flags and
' lists held outside the method, such as blnDragOrCopy, strCutorCopy, arrCutCopyList and
' arrDragDropList, which callers set beforehand and which are cleared after a successful paste.
' The same sequence appears twice: once for the search tab page and once for trees whose root tag
' starts with "DV".
Imports ZenriMex.MainModule
Imports DVCommon
Imports System.DirectoryServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker.Forms
Imports System.IO
Imports MelranexBL.MelranexUserSettings

Partial Public Class clsFile

#Region "PASTE FILES/FOLDER"
    ''' <summary>
    ''' Entry point for every paste; it returns True when items were imported, moved or copied.
    ''' blnPastOperation is a re-entry guard. While a paste is running, a second call skips the
    ''' whole body and gets the Boolean default False. The Finally block clears the flag whatever
    ''' the outcome.
    ''' </summary>
    Public Shared Function FilePaste() As Boolean
        If blnPastOperation = False Then
            Dim arrDropFiles As New ArrayList
            Dim strFile As String
            Dim objdataObj As New DataObject
            Dim strDropFiles() As String
            Dim strDropFile As String
            Dim strFileFolderID As String
            Try
                ' The guard is set inside the Try, so every later Return, Exit Function or
                ' exception still passes through the Finally block that resets it.
                blnPastOperation = True
                WaitCursor()
                blnImport = False
                Dim row As DataRow
                Dim NewDs As DataSet
                Dim i As Int16

                ' The destination comes from column 1 of the tree's focused node, unless the paste
                ' started from the grid; then the focused row's PATH cell is used. A DBNull PATH
                ' cell ends the paste with False before any flag or list is changed.
                If blnClickOnGrid = False Then
                    strFolderHeaderIDPath = objMain.trvExplorer.FocusedNode(1)
                Else
                    If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("PATH"))) = False Then
                        strFolderHeaderIDPath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("PATH"))
                    Else
                        Return False
                    End If
                End If
                ' First of two closely matching routes. This one runs when the selected main tab
                ' page is tagged "<Search>"; the second runs for trees whose root tag starts with
                ' "DV". Any other case falls through to the final Return False.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    blnOuttoIn = False
                    ' The destination's last path segment, without extension, must still exist in
                    ' the repository. Otherwise message A44 is shown and nothing is pasted.
                    If IsFileFolderExist(IO.Path.GetFileNameWithoutExtension(strFolderHeaderIDPath)) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If

                    'File or folder paste operation.
                    If blnDragOrCopy = True AndAlso blnDragRight = True Then
                        blnDragRight = False
                        Return False
                    End If

                    ' When the destination is a path, its folder ID is the last segment: for
                    ' "A\B\C", LastIndexOf finds the backslash before "C" and the substring starts
                    ' one character later. A destination with no backslash is used whole as the
                    ' ID. The NEWFILE right is checked on that ID before strFolderHeaderID is set;
                    ' without it, A49 is shown.
                    If InStr(strFolderHeaderIDPath.ToString, "\") <> 0 Then
                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString.Substring(strFolderHeaderIDPath.ToString.LastIndexOf("\") + 1), Nothing) = False Then
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                        strFolderHeaderID = strFolderHeaderIDPath.ToString.Substring(strFolderHeaderIDPath.ToString.LastIndexOf("\") + 1)
                    Else

                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString, Nothing) = False Then
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                        strFolderHeaderID = strFolderHeaderIDPath.ToString
                    End If
                    ' Clipboard route. It is taken only for a non-drag paste whose clipboard holds
                    ' a FileDrop list of paths from outside the application. Without such a list,
                    ' control falls through to the drag and internal-list routes below.
                    If blnDragOrCopy = False Then
                        'Paste from Clipboard
                        objdataObj = Clipboard.GetDataObject
                        If objdataObj IsNot Nothing AndAlso objdataObj.GetDataPresent(DataFormats.FileDrop) = True Then
                            ' blnOuttoIn marks an import from outside. Every exit from this route
                            ' sets it back to False.
                            blnOuttoIn = True
                            strDropFiles = CType(objdataObj.GetData(DataFormats.FileDrop), String())

                            ' Refuses a whole drive: a single entry of exactly three characters
                            ' with ":" second and "\" last, such as "C:\". It must also not start
                            ' with "FD", "FL" or "DR", and IsDrive1 must accept it; then A299 is
                            ' shown and the paste stops.
                            If strDropFiles.Length = 1 Then
                                If Len(strDropFiles(0).ToString) = 3 Then
                                    If strDropFiles(0).Substring(1).StartsWith(":") = True Then
                                        If strDropFiles(0).EndsWith("\") = True Then
                                            If strDropFiles(0).StartsWith("FD") = False Then
                                                If strDropFiles(0).StartsWith("FL") = False Then
                                                    If strDropFiles(0).StartsWith("DR") = False Then
                                                        If IsDrive1(strDropFiles(0).ToString) = True Then
                                                            XtraMessageBox.Show(Message("A299"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                            blnOuttoIn = False
                                                            Return False
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' The dropped paths are copied into an ArrayList, which both the
                            ' import dialog and the later delete loop use.
                            For Each strDropFile In strDropFiles
                                arrDropFiles.Add(strDropFile)
                            Next

                            ' For a restricted cabinet, the import dialog opens with no
                            ' destination path and the filing choice fixed at index 1. Otherwise
                            ' it opens on the destination and loads its profile section.
                            If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                                frmImport = New frmAddFileFolder("", False)
                                frmImport.rdgFiling.SelectedIndex = 1
                                frmImport.rdgFiling.Enabled = False
                            Else
                                frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString, False)
                                frmImport.GET_PROFILE_SECTION()
                            End If

                            ' The dialog receives the index of the last backslash in the first
                            ' item, for example 7 for "C:\Docs\a.txt". At least one path must be
                            ' present at this point.
                            frmImport.intFolderPathLength = arrDropFiles(0).ToString.LastIndexOf("\")
                            ' The wait dialog and wait cursor cover the time AddFileFolder spends
                            ' building the item list. Both are closed before the modal dialog
                            ' appears.
                            WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)
                            WaitCursor()
                            frmImport.AddFileFolder(arrDropFiles, Nothing)

                            'fill profile property values
                            'selected data from database
                            If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                                frmImport.AddProfPro(False)
                            End If
                            WaitDialogFormClose(False)
                            DefaultCursorSB()


                            ' arrImpFilesFolders gets the same paths that the dialog's list was
                            ' built from.
                            frmImport.arrImpFilesFolders.AddRange(arrDropFiles)
                            blnActivate = True
                            ' arrNotDeleted is emptied before the dialog, so only entries added
                            ' during this dialog run keep a source from being deleted.
                            arrNotDeleted.Clear()
                            ' For a clipboard cut, originals are removed from disk only after the
                            ' dialog returns OK. A cancelled dialog leaves every source in place.
                            If frmImport.ShowDialog() = DialogResult.OK Then
                                If strCutorCopy = "Cut" Then

                                    ' Each source is deleted as a folder if it is a directory,
                                    ' otherwise as a file if it exists. Paths listed in
                                    ' arrNotDeleted are skipped, and paths no longer on disk are
                                    ' passed over.
                                    If arrNotDeleted.Count > 0 Then
                                        For Each sFileFolder As String In arrDropFiles
                                            If arrNotDeleted.Contains(sFileFolder) = False Then
                                                If Directory.Exists(sFileFolder) Then
                                                    DeleteFolder(sFileFolder)
                                                ElseIf File.Exists(sFileFolder) Then
                                                    DeleteFile(sFileFolder)
                                                End If

                                            End If
                                        Next
                                    Else
                                        For Each sFileFolder As String In arrDropFiles
                                            If Directory.Exists(sFileFolder) Then
                                                DeleteFolder(sFileFolder)
                                            ElseIf File.Exists(sFileFolder) Then
                                                DeleteFile(sFileFolder)
                                            End If
                                        Next
                                    End If


                                    ' The clipboard is replaced by an empty data object and then a
                                    ' single space of text, so a later paste finds no FileDrop
                                    ' list pointing at the deleted paths. The local computer view
                                    ' under cutNode is then refreshed.
                                    Clipboard.SetDataObject(New DataObject)
                                    Clipboard.SetText(" ")
                                    RefreshLocalComputer(cutNode)
                                End If
                            End If
                            ' Runs after both OK and cancel: the focused tree node is refreshed,
                            ' the dialog is disposed and True is returned even when the user
                            ' cancelled.
                            blnActivate = False
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                            frmImport.Dispose()
                            blnOuttoIn = False
                            Return True
                        End If
                    End If
                    'Paste from DragDrop or Copy 
                    If blnDragOrCopy = True AndAlso Not copyStr(0) Is Nothing Then
                        strCutorCopy = ""
                        For Each str As String In copyStr
                            arrDropFiles.Add(str)
                        Next


                        If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            frmImport = New frmAddFileFolder("", False)
                            frmImport.rdgFiling.SelectedIndex = 1
                            frmImport.rdgFiling.Enabled = False
                        Else
                            frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString, False)
                            frmImport.GET_PROFILE_SECTION()
                        End If

                        frmImport.intFolderPathLength = arrDropFiles(0).ToString.LastIndexOf("\")
                        WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)
                        WaitCursor()

                        frmImport.AddFileFolder(arrDropFiles, Nothing)

                        'fill profile property values
                        'selected data from database
                        If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ProfilePropertyValueDisplayType, Nothing)) = 0 Then
                            If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                                frmImport.AddProfPro(False)
                            End If
                        End If
                        WaitDialogFormClose(False)
                        DefaultCursorSB()
                        frmImport.arrImpFilesFolders.AddRange(arrDropFiles)
                        blnActivate = True
                        ' The dialog result is not checked on this route. Nothing is deleted, and
                        ' True is returned either way.
                        frmImport.ShowDialog()
                        blnActivate = False
                        frmImport.Dispose()
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        Return True
                    End If

                    ' Internal route: the items are repository paths from the application's own
                    ' drag list or cut/copy list. ArrayList is a reference type, so arrDropFiles
                    ' points at the shared list itself; clearing that list later also empties
                    ' arrDropFiles.
                    If blnDragOrCopy = True Then
                        arrDropFiles = arrDragDropList
                    Else
                        arrDropFiles = arrCutCopyList
                    End If

                    ' A move is an internal drag with blnFlagDragCopy False, or a clipboard
                    ' operation marked "Cut". Everything else goes to the copy branch.
                    If (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse (blnDragOrCopy = False AndAlso strCutorCopy = "Cut") Then

                        ' A destination folder (name starting "FD") with auto-filling applied
                        ' refuses a move with A510. On the search page no auto-fill import is
                        ' offered instead.
                        If IO.Path.GetFileName(strFolderHeaderIDPath.ToString).StartsWith("FD") = True Then
                            If IsAutoFillingApplied(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                                XtraMessageBox.Show(Message("A510"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                        End If
                        ' A restricted cabinet refuses the move outright. The message text gets a
                        ' line break through its format placeholder, and Exit Function leaves the
                        ' result False.
                        If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            XtraMessageBox.Show(String.Format(Message("A412"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If
                        ' Stops a move into the item itself or one of its descendants, tested on
                        ' the first item only. If the destination path contains the first source
                        ' path, for example source "X\FD1" and destination "X\FD1\FD2", A60 is
                        ' shown; exact equality shows A59. The name in the message is the text
                        ' after the last backslash of GetPath's second ">" field.
                        If InStr(strFolderHeaderIDPath, arrDropFiles(0)) > 0 Then
                            Dim strChild As String()
                            strChild = GetPath(arrDropFiles(0).ToString.Substring(arrDropFiles(0).ToString.LastIndexOf("\") + 1).ToString, "N").Split(">"c)
                            If strFolderHeaderIDPath = arrDropFiles(0) Then
                                XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Else
                                XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Return False
                        End If
                        ' cutDS supplies the dataset whose CONTAINER table gets one row per item
                        ' to move. strDestPath records the destination for the move step.
                        dsFile = cutDS()
                        strDestPath = strFolderHeaderIDPath
                        For i = 0 To arrDropFiles.Count - 1
                            ' The item ID is the last path segment. Its first ten characters go to
                            ' GetPath, and a first field equal to "False" makes the loop skip that
                            ' item.
                            strFile = arrDropFiles(i).ToString.Substring(arrDropFiles(i).ToString.LastIndexOf("\") + 1)
                            Dim strChild As String()
                            strChild = GetPath(strFile.ToString.Substring(0, 10), "N").Split(">"c)
                            If strChild(0) <> "False" Then
                                ' An item whose parent path already equals the destination would
                                ' be moved onto itself. A59 is shown, both datasets are cleared
                                ' and disposed, and nothing moves, even if earlier items were
                                ' valid.
                                If strChild(0).Substring(0, strChild(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString Then
                                    XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    dsFileDetails.Tables.Clear()
                                    dsFileDetails.Dispose()
                                    dsFile.Clear()
                                    dsFile.Dispose()
                                    Return False
                                Else
                                    ' Files ("FL") take FILENAME and FILESIZE from CONTAINER.
                                    ' Folders ("FD") take FOLDERNAME from FOLDERSTRUCTURE, stored
                                    ' in the FILENAME column. Single quotes are doubled before the
                                    ' ID goes into the query text, and Rows(0) requires the ID to
                                    ' be found. Other prefixes add no row.
                                    If strFile.StartsWith("FL") Then
                                        NewDs = objDB.cmdDataset("SELECT FILENAME,FILESIZE FROM CONTAINER WHERE FILEID='" & strFile.Replace("'", "''") & "'")
                                        row = dsFile.Tables("CONTAINER").NewRow
                                        row("FFID") = strFile
                                        row("FILENAME") = NewDs.Tables(0).Rows(0).Item("FILENAME")
                                        row("FILESIZE") = NewDs.Tables(0).Rows(0).Item("FILESIZE")
                                        dsFile.Tables("CONTAINER").Rows.Add(row)
                                    ElseIf strFile.StartsWith("FD") Then
                                        NewDs = objDB.cmdDataset("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & strFile.Replace("'", "''") & "'")
                                        row = dsFile.Tables("CONTAINER").NewRow
                                        row("FFID") = strFile
                                        row("FILENAME") = NewDs.Tables(0).Rows(0).Item("FOLDERNAME")
                                        dsFile.Tables("CONTAINER").Rows.Add(row)
                                    End If
                                End If
                            End If
                        Next
                        ' Shared duplicate, prompt, version and bypass state is reset, so no
                        ' answer or message from an earlier paste carries into CutPastFileFolder.
                        strDupMsg = ""
                        strDupFileMsg = ""
                        strDupFolderMsg = ""
                        strPPMsg = ""
                        blnBypass = False
                        blnNo = False
                        blnCancel = False
                        blnDupFile = False
                        blnDupFolder = False
                        blnPPUpdate = False
                        blnCreateVersion = False
                        blnKeepBoth = False
                        strBypassFolderList = ""

                        ' After a successful move, the cut list is emptied only if an operation
                        ' was pending. Paste is disabled in both toolbar and menu, and drag mode
                        ' ends.
                        If CutPastFileFolder(strFolderHeaderID) = True Then
                            If strCutorCopy <> "" Then
                                arrCutCopyList.Clear()
                            End If
                            strCutorCopy = ""
                            objMain.tbtnPaste.Enabled = False
                            objMain.mnuPaste.Enabled = False
                            blnDragOrCopy = False
                            ' Both branches refresh the same focused node. On the search page the
                            ' tree is not refreshed here.
                            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                If blnClickOnGrid = True Then
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                Else
                                    'tree drp on gridview and tab page case
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                End If

                            End If
                            ' dsFile is cleared and disposed on both outcomes of the move.
                            dsFile.Clear() : dsFile.Dispose()
                            Return True
                        Else
                            dsFile.Clear()
                            dsFile.Dispose()
                            Return False
                        End If

                    Else
                        ' The copy branch applies the same auto-fill refusal and
                        ' restricted-cabinet refusal as the move branch, in the same order.
                        If IO.Path.GetFileName(strFolderHeaderIDPath.ToString).StartsWith("FD") = True Then
                            If IsAutoFillingApplied(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                                XtraMessageBox.Show(Message("A510"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                        End If
                        If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            XtraMessageBox.Show(String.Format(Message("A412"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If

                        ' Schema_dataset supplies the copy dataset. The destination folder's
                        ' security, audit and profile columns are loaded into its
                        ' DESTINATIONFOLDER table before any item is gathered.
                        dsFile = Schema_dataset()
                        objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & strFolderHeaderID.Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")

                        For i = 0 To arrDropFiles.Count - 1
                            ' Items containing a backslash are full paths whose last segment is
                            ' the ID. An ID missing from the repository shows A44 and ends the
                            ' loop; the upload below still runs on the items gathered before it.
                            If InStr(arrDropFiles(i).ToString(), "\") <> 0 Then
                                strFileFolderID = arrDropFiles(i).ToString.Substring(arrDropFiles(i).ToString.LastIndexOf("\") + 1)
                                If IsFileFolderExist(strFileFolderID) = False Then
                                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit For
                                End If
                                ' Files: FillContainer receives True as its last argument when the
                                ' file's parent equals the destination, and False otherwise. For a
                                ' GetPath first field of "R\FD1\FL2", the part before the last
                                ' backslash is "R\FD1"; a destination of "R\FD1" gives True.
                                If CType(strFileFolderID.ToString.Substring(0, 2), String) = "FL" Then
                                    Dim strChild As String()
                                    strChild = GetPath(strFileFolderID.ToString.Substring(0, 10), "N").Split(">"c)
                                    If strChild(0) <> "False" Then
                                        If strChild(0).Substring(0, strChild(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString Then
                                            FillContainer((strFileFolderID).ToString, strChild(0).ToString, "\File", "", True)
                                        Else
                                            FillContainer((strFileFolderID).ToString, strChild(0).ToString, "\File", "", False)
                                        End If

                                    End If
                                ElseIf CType(strFileFolderID.ToString.Substring(0, 2), String) = "FD" Then

                                    Dim strChild As String()
                                    strChild = GetPath(strFileFolderID.ToString, "N").Split(">"c)
                                    If strChild(0) <> "False" Then
                                        If strFolderHeaderIDPath.ToString = IO.Path.GetDirectoryName(strChild(0).ToString) Then
                                            XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Return False
                                        ElseIf strChild(0).ToString <> "False" Then
                                            If InStr(strFolderHeaderIDPath.ToString, strChild(0).ToString) Then
                                                XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Return False
                                            End If
                                        End If
                                        GetFolderFile((strFileFolderID).ToString, arrDropFiles(i).ToString, strChild(1).Substring(strChild(1).LastIndexOf("\")), "\" & strFileFolderID.ToString)
                                    End If
                                End If
                            Else
                                strFileFolderID = arrDropFiles(i).ToString
                                Dim strChild As String()
                                strChild = GetPath(strFileFolderID.ToString, "N").Split(">"c)
                                If strFolderHeaderIDPath.ToString = IO.Path.GetDirectoryName(strChild(0).ToString) Then
                                    XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                ElseIf strChild(0).ToString <> "False" Then
                                    If InStr(strFolderHeaderIDPath.ToString, strChild(0).ToString) Then
                                        XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Return False
                                    End If
                                End If
                                GetFolderFile((strFileFolderID).ToString, arrDropFiles(i).ToString, strChild(1).Substring(strChild(1).LastIndexOf("\")), "\" & strFileFolderID.ToString)
                            End If
                        Next
                        ' The shared state is reset as in the move branch, and arrFolderList gets
                        ' a fresh list for UploadFile to fill.
                        strDupMsg = ""
                        strDupFileMsg = ""
                        strDupFolderMsg = ""
                        strPPMsg = ""
                        blnBypass = False
                        blnNo = False
                        blnCancel = False
                        blnDupFile = False
                        blnDupFolder = False
                        blnPPUpdate = False
                        blnCreateVersion = False
                        blnKeepBoth = False
                        strBypassFolderList = ""
                        arrFolderList = New ArrayList

                        ' After a successful upload, the drag list is emptied. For a drag move
                        ' with a known cutNode, Paste is disabled and, off the search page, the
                        ' source node is refreshed. A clipboard cut empties the cut list and
                        ' disables Paste. A plain copy keeps arrCutCopyList, so the same items can
                        ' be pasted again.
                        If UploadFile() = True Then
                            If blnDragOrCopy = True Then
                                arrDragDropList.Clear()
                                If blnFlagDragCopy = False Then
                                    If cutNode IsNot Nothing Then
                                        If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                            objMain.RefreshTree(cutNode)
                                        End If

                                        objMain.tbtnPaste.Enabled = False
                                        objMain.mnuPaste.Enabled = False
                                    End If
                                End If
                            ElseIf strCutorCopy = "Cut" Then
                                arrCutCopyList.Clear()
                                strCutorCopy = ""
                                objMain.tbtnPaste.Enabled = False
                                objMain.mnuPaste.Enabled = False
                            End If
                            blnDragOrCopy = False
                            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                If blnClickOnGrid = True Then
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                Else
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                End If
                            End If
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End If 'TAB PAGE HEADER VERIFY

                ' Second route, chosen by the first two characters of the root node's tag; Mid
                ' counts from 1. The checks down to the clipboard test match the search route.
                Dim strRootType As String = Mid(CStr(objMain.trvExplorer.FocusedNode.RootNode.Tag), 1, 2)
                If strRootType = "DV" Then
                    blnOuttoIn = False
                    If IsFileFolderExist(IO.Path.GetFileNameWithoutExtension(strFolderHeaderIDPath)) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If

                    ' A right-button drag is consumed and refused here as well.
                    If blnDragOrCopy = True AndAlso blnDragRight = True Then
                        blnDragRight = False
                        Return False
                    End If

                    If InStr(strFolderHeaderIDPath.ToString, "\") <> 0 Then
                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString.Substring(strFolderHeaderIDPath.ToString.LastIndexOf("\") + 1), Nothing) = False Then
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                        strFolderHeaderID = strFolderHeaderIDPath.ToString.Substring(strFolderHeaderIDPath.ToString.LastIndexOf("\") + 1)
                    Else
                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.NEWFILE, strFolderHeaderIDPath.ToString, Nothing) = False Then
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                        strFolderHeaderID = strFolderHeaderIDPath.ToString
                    End If
                    ' Clipboard route for "DV" trees. Unlike the search route, it fills profile
                    ' values only when the user setting is 0. After a cut it also disables Paste.
                    If blnDragOrCopy = False Then
                        'Paste from Clipboard
                        objdataObj = Clipboard.GetDataObject
                        If objdataObj IsNot Nothing AndAlso objdataObj.GetDataPresent(DataFormats.FileDrop) = True Then
                            blnOuttoIn = True
                            strDropFiles = CType(objdataObj.GetData(DataFormats.FileDrop), String())

                            ' Same whole-drive refusal as above: a lone three-character entry such
                            ' as "D:\" that IsDrive1 accepts shows A299.
                            If strDropFiles.Length = 1 Then
                                If Len(strDropFiles(0).ToString) = 3 Then
                                    If strDropFiles(0).Substring(1).StartsWith(":") = True Then
                                        If strDropFiles(0).EndsWith("\") = True Then
                                            If strDropFiles(0).StartsWith("FD") = False Then
                                                If strDropFiles(0).StartsWith("FL") = False Then
                                                    If strDropFiles(0).StartsWith("DR") = False Then
                                                        If IsDrive1(strDropFiles(0).ToString) = True Then
                                                            XtraMessageBox.Show(Message("A299"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                            blnOuttoIn = False
                                                            Return False
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            For Each strDropFile In strDropFiles
                                arrDropFiles.Add(strDropFile)
                            Next

                            If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                                frmImport = New frmAddFileFolder("", False)
                                frmImport.rdgFiling.SelectedIndex = 1
                                frmImport.rdgFiling.Enabled = False
                            Else
                                frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString, False)
                                frmImport.GET_PROFILE_SECTION()
                            End If

                            frmImport.intFolderPathLength = arrDropFiles(0).ToString.LastIndexOf("\")
                            WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)
                            WaitCursor()
                            frmImport.AddFileFolder(arrDropFiles, Nothing)

                            'fill profile property values
                            'selected data from database
                            If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ProfilePropertyValueDisplayType, Nothing)) = 0 Then
                                If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                                    frmImport.AddProfPro(False)
                                End If
                            End If
                            WaitDialogFormClose(False)
                            DefaultCursorSB()

                            frmImport.arrImpFilesFolders.AddRange(arrDropFiles)
                            blnActivate = True
                            arrNotDeleted.Clear()
                            ' Sources of a cut are deleted only on OK, skipping any path listed in
                            ' arrNotDeleted during the dialog run.
                            If frmImport.ShowDialog() = DialogResult.OK Then
                                If strCutorCopy = "Cut" Then

                                    If arrNotDeleted.Count > 0 Then
                                        For Each sFileFolder As String In arrDropFiles
                                            If arrNotDeleted.Contains(sFileFolder) = False Then
                                                If Directory.Exists(sFileFolder) Then
                                                    DeleteFolder(sFileFolder)
                                                ElseIf File.Exists(sFileFolder) Then
                                                    DeleteFile(sFileFolder)
                                                End If

                                            End If
                                        Next
                                    Else
                                        For Each sFileFolder As String In arrDropFiles
                                            If Directory.Exists(sFileFolder) Then
                                                DeleteFolder(sFileFolder)
                                            ElseIf File.Exists(sFileFolder) Then
                                                DeleteFile(sFileFolder)
                                            End If
                                        Next
                                    End If

                                    ' Clearing the clipboard and disabling Paste stop the deleted
                                    ' paths from being offered for pasting again.
                                    Clipboard.SetDataObject(New DataObject)
                                    Clipboard.SetText(" ")
                                    objMain.tbtnPaste.Enabled = False
                                    objMain.mnuPaste.Enabled = False
                                    RefreshLocalComputer(cutNode)
                                End If
                            End If
                            blnActivate = False
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                            frmImport.Dispose()
                            blnOuttoIn = False
                            Return True
                        End If
                    End If
                    'Paste from DragDrop or Copy 
                    If blnDragOrCopy = True AndAlso Not copyStr(0) Is Nothing Then
                        strCutorCopy = ""
                        For Each str As String In copyStr
                            arrDropFiles.Add(str)
                        Next

                        If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            frmImport = New frmAddFileFolder("", False)
                            frmImport.rdgFiling.SelectedIndex = 1
                            frmImport.rdgFiling.Enabled = False
                        Else
                            frmImport = New frmAddFileFolder(strFolderHeaderIDPath.ToString, False)
                            ' If the selected tab page holds a tcChild control, the trimmed tag of
                            ' that child's selected page becomes the dialog's section; otherwise
                            ' the section is empty. It is set before GET_PROFILE_SECTION reads it.
                            If objMain.tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
                                frmImport.setSection = CType(objMain.tcmain.SelectedTabPage.Controls(objMain.tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Tag.ToString.Trim
                            Else
                                frmImport.setSection = ""
                            End If
                            frmImport.GET_PROFILE_SECTION()
                        End If

                        frmImport.intFolderPathLength = arrDropFiles(0).ToString.LastIndexOf("\")
                        WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)
                        WaitCursor()
                        ' The list is sorted before the dialog builds its tree.
                        ' intFolderPathLength was taken just before sorting, so it comes from the
                        ' first path in drop order.
                        arrDropFiles.Sort()
                        frmImport.AddFileFolder(arrDropFiles, Nothing)

                        'fill profile property values
                        'selected data from database
                        If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                            frmImport.AddProfPro(False)
                        End If
                        WaitDialogFormClose(False)
                        DefaultCursorSB()
                        frmImport.arrImpFilesFolders.AddRange(arrDropFiles)
                        blnActivate = True
                        ' The main form is activated and passed as owner of the modal dialog. If
                        ' the dialog's tree has no nodes, no dialog is shown, yet the route still
                        ' returns True.
                        objMain.Activate()
                        If frmImport.trvAdd.Nodes.Count > 0 Then
                            frmImport.ShowDialog(objMain)
                        End If
                        blnActivate = False
                        frmImport.Dispose()
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        Return True
                    End If

                    If blnDragOrCopy = True Then
                        arrDropFiles = arrDragDropList
                    Else
                        arrDropFiles = arrCutCopyList
                    End If

                    If (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse (blnDragOrCopy = False AndAlso strCutorCopy = "Cut") Then
                        ' A restricted cabinet still accepts the move when
                        ' IsTemplateRestricatedSame reports a match between the first item's name
                        ' and the destination's name. Only a mismatch shows A412.
                        If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True AndAlso IsTemplateRestricatedSame(IO.Path.GetFileName(arrDropFiles(0)), IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = False Then
                            XtraMessageBox.Show(String.Format(Message("A412"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If
                        ' An auto-filled "FD" destination gets an import instead of a move. Each
                        ' item needs READ right for strUserId; a single failure shows A49 and ends
                        ' the paste with False. Each item is then downloaded into strDownloadPath
                        ' under the name in GetPath's second field, and those local files open in
                        ' a new import dialog aimed at the destination. The sources are left where
                        ' they were, and the result is False.
                        If IO.Path.GetFileName(strFolderHeaderIDPath.ToString).StartsWith("FD") = True AndAlso IsAutoFillingApplied(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            Dim arrAutoFillFiles As New ArrayList
                            For Each strItem As String In arrDropFiles
                                Dim strItemPath As String() = GetPath(strItem.Substring(strItem.LastIndexOf("\") + 1), "N").Split(">"c)
                                If FileFolderRight(IO.Path.GetFileName(strItemPath(0)), RIGHT.READ, strUserId) = False Then
                                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Function
                                End If
                                If DownloadFile(strItemPath(1), IO.Path.GetFileName(strItemPath(0)), False, False, Nothing, False, False) Then
                                    arrAutoFillFiles.Add(strDownloadPath & "\" & strItemPath(1))
                                End If
                            Next
                            Dim frmAutoFill As New frmAddFileFolder(strFolderHeaderIDPath.ToString, False)
                            frmAutoFill.AddFileFolder(arrAutoFillFiles, Nothing)
                            frmAutoFill.ShowDialog()
                            frmAutoFill.Dispose()
                            Exit Function
                        End If
                        ' Guards against moving into the first item itself or below it. Depending
                        ' on how the destination relates to that item's parent directory, A58 with
                        ' the item name and A59 or A60 is shown, and the paste stops.
                        If InStr(strFolderHeaderIDPath, arrDropFiles(0)) > 0 Then
                            Dim strChild As String()
                            strChild = GetPath(arrDropFiles(0).ToString.Substring(arrDropFiles(0).ToString.LastIndexOf("\") + 1).ToString, "N").Split(">"c)
                            If strFolderHeaderIDPath = IO.Path.GetDirectoryName(arrDropFiles(0)) Then
                                XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Return False
                        End If
                        ' The rows for the move are gathered exactly as on the search route: one
                        ' CONTAINER row per "FL" or "FD" item, and a full stop with A59 when an
                        ' item already sits in the destination.
                        strDestPath = strFolderHeaderIDPath
                        dsFile = cutDS()
                        For i = 0 To arrDropFiles.Count - 1
                            strFile = arrDropFiles(i).ToString.Substring(arrDropFiles(i).ToString.LastIndexOf("\") + 1)
                            Dim strChild As String()
                            strChild = GetPath(strFile.ToString.Substring(0, 10), "N").Split(">"c)
                            If strChild(0) <> "False" Then
                                If strChild(0).Substring(0, strChild(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString Then
                                    XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    dsFileDetails.Tables.Clear()
                                    dsFileDetails.Dispose()
                                    dsFile.Clear()
                                    dsFile.Dispose()
                                    Return False
                                Else
                                    If strFile.StartsWith("FL") Then
                                        NewDs = objDB.cmdDataset("SELECT FILENAME,FILESIZE FROM CONTAINER WHERE FILEID='" & strFile.Replace("'", "''") & "'")
                                        row = dsFile.Tables("CONTAINER").NewRow
                                        row("FFID") = strFile
                                        row("FILENAME") = NewDs.Tables(0).Rows(0).Item("FILENAME")
                                        row("FILESIZE") = NewDs.Tables(0).Rows(0).Item("FILESIZE")
                                        dsFile.Tables("CONTAINER").Rows.Add(row)
                                    ElseIf strFile.StartsWith("FD") Then
                                        NewDs = objDB.cmdDataset("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & strFile.Replace("'", "''") & "'")
                                        row = dsFile.Tables("CONTAINER").NewRow
                                        row("FFID") = strFile
                                        row("FILENAME") = NewDs.Tables(0).Rows(0).Item("FOLDERNAME")
                                        dsFile.Tables("CONTAINER").Rows.Add(row)
                                    End If
                                End If
                            End If
                        Next
                        strDupMsg = ""
                        strDupFileMsg = ""
                        strDupFolderMsg = ""
                        strPPMsg = ""
                        blnBypass = False
                        blnNo = False
                        blnCancel = False
                        blnDupFile = False
                        blnDupFolder = False
                        blnPPUpdate = False
                        blnCreateVersion = False
                        blnKeepBoth = False
                        strBypassFolderList = ""

                        ' After a successful move, a focused node tagged "DR" passes its PATH
                        ' value to EditHashTable, and other nodes pass their tag. Off the grid,
                        ' the source node cutNode and the focused node are refreshed, then focus
                        ' moves to cutNode.
                        If CutPastFileFolder(strFolderHeaderID) = True Then
                            If strCutorCopy <> "" Then
                                arrCutCopyList.Clear()
                            End If
                            strCutorCopy = ""
                            objMain.tbtnPaste.Enabled = False
                            objMain.mnuPaste.Enabled = False
                            blnDragOrCopy = False
                            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                If blnClickOnGrid = True Then
                                    If objMain.trvExplorer.FocusedNode.Tag = "DR" Then
                                        EditHashTable(objMain.trvExplorer.FocusedNode("PATH"), True)
                                    Else
                                        EditHashTable(objMain.trvExplorer.FocusedNode.Tag, True)
                                    End If
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                Else
                                    'tree drp on gridview and tab page case
                                    If cutNode IsNot Nothing Then
                                        objMain.RefreshTree(cutNode)
                                    End If
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                    objMain.trvExplorer.FocusedNode = cutNode
                                End If
                            End If
                            dsFile.Clear() : dsFile.Dispose()
                            Return True
                        Else
                            dsFile.Clear()
                            dsFile.Dispose()
                            Return False
                        End If

                    Else
                        ' The copy branch handles an auto-filled destination the same way as the
                        ' move branch: read-right check, download, then a new import dialog. This
                        ' happens before the restricted-cabinet refusal.
                        If IO.Path.GetFileName(strFolderHeaderIDPath.ToString).StartsWith("FD") = True AndAlso IsAutoFillingApplied(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            Dim arrAutoFillFiles As New ArrayList
                            For Each strItem As String In arrDropFiles
                                Dim strItemPath As String() = GetPath(strItem.Substring(strItem.LastIndexOf("\") + 1), "N").Split(">"c)
                                If FileFolderRight(IO.Path.GetFileName(strItemPath(0)), RIGHT.READ, strUserId) = False Then
                                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Function
                                End If
                                If DownloadFile(strItemPath(1), IO.Path.GetFileName(strItemPath(0)), False, False, Nothing, False, False) Then
                                    arrAutoFillFiles.Add(strDownloadPath & "\" & strItemPath(1))
                                End If
                            Next
                            Dim frmAutoFill As New frmAddFileFolder(strFolderHeaderIDPath.ToString, False)
                            frmAutoFill.AddFileFolder(arrAutoFillFiles, Nothing)
                            frmAutoFill.ShowDialog()
                            frmAutoFill.Dispose()
                            Exit Function
                        End If
                        If IsCabinetRestricted(IO.Path.GetFileName(strFolderHeaderIDPath.ToString)) = True Then
                            XtraMessageBox.Show(String.Format(Message("A412"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If

                        ' The copy rows are gathered exactly as on the search route:
                        ' DESTINATIONFOLDER first, then FillContainer for files and GetFolderFile
                        ' for folders and bare IDs.
                        dsFile = Schema_dataset()
                        objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & strFolderHeaderID.Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")

                        For i = 0 To arrDropFiles.Count - 1
                            If InStr(arrDropFiles(i).ToString(), "\") <> 0 Then
                                strFileFolderID = arrDropFiles(i).ToString.Substring(arrDropFiles(i).ToString.LastIndexOf("\") + 1)
                                If IsFileFolderExist(strFileFolderID) = False Then
                                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit For
                                End If
                                If CType(strFileFolderID.ToString.Substring(0, 2), String) = "FL" Then
                                    Dim strChild As String()
                                    strChild = GetPath(strFileFolderID.ToString.Substring(0, 10), "N").Split(">"c)
                                    If strChild(0) <> "False" Then
                                        If strChild(0).Substring(0, strChild(0).LastIndexOf("\")) = strFolderHeaderIDPath.ToString Then
                                            FillContainer((strFileFolderID).ToString, strChild(0).ToString, "\File", "", True)
                                        Else
                                            FillContainer((strFileFolderID).ToString, strChild(0).ToString, "\File", "", False)
                                        End If

                                    End If
                                ElseIf CType(strFileFolderID.ToString.Substring(0, 2), String) = "FD" Then

                                    Dim strChild As String()
                                    strChild = GetPath(strFileFolderID.ToString, "N").Split(">"c)
                                    If strChild(0) <> "False" Then
                                        If strFolderHeaderIDPath.ToString = IO.Path.GetDirectoryName(strChild(0).ToString) Then
                                            XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            Return False
                                        ElseIf strChild(0).ToString <> "False" Then
                                            If InStr(strFolderHeaderIDPath.ToString, strChild(0).ToString) Then
                                                XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                Return False
                                            End If
                                        End If
                                        GetFolderFile((strFileFolderID).ToString, arrDropFiles(i).ToString, strChild(1).Substring(strChild(1).LastIndexOf("\")), "\" & strFileFolderID.ToString)
                                    End If
                                End If
                            Else
                                strFileFolderID = arrDropFiles(i).ToString
                                Dim strChild As String()
                                strChild = GetPath(strFileFolderID.ToString, "N").Split(">"c)
                                If strFolderHeaderIDPath.ToString = IO.Path.GetDirectoryName(strChild(0).ToString) Then
                                    XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A59"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Return False
                                ElseIf strChild(0).ToString <> "False" Then
                                    If InStr(strFolderHeaderIDPath.ToString, strChild(0).ToString) Then
                                        XtraMessageBox.Show(Message("A58") & strChild(1).ToString.Substring(strChild(1).LastIndexOf("\") + 1) & Message("A60"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Return False
                                    End If
                                End If
                                GetFolderFile((strFileFolderID).ToString, arrDropFiles(i).ToString, strChild(1).Substring(strChild(1).LastIndexOf("\")), "\" & strFileFolderID.ToString)
                            End If
                        Next
                        strDupMsg = ""
                        strDupFileMsg = ""
                        strDupFolderMsg = ""
                        strPPMsg = ""
                        blnBypass = False
                        blnNo = False
                        blnCancel = False
                        blnDupFile = False
                        blnDupFolder = False
                        blnPPUpdate = False
                        ' Alongside the usual resets, blnActivate is set True before UploadFile
                        ' runs.
                        blnActivate = True
                        blnCreateVersion = False
                        blnKeepBoth = False
                        strBypassFolderList = ""
                        arrFolderList = New ArrayList

                        ' After a successful upload, each moved folder's parent ID goes to
                        ' EditHashTable. For "R\FD1\FD2", GetDirectoryName gives "R\FD1" and
                        ' GetFileName gives "FD1". This runs for drag moves with a known cutNode
                        ' off the search page, and for every clipboard cut. arrDragDropList is
                        ' emptied after every drag.
                        If UploadFile() = True Then
                            If blnDragOrCopy = True Then
                                If blnFlagDragCopy = False Then
                                    If cutNode IsNot Nothing Then
                                        If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                            objMain.RefreshTree(cutNode)

                                            For intItem As Integer = 0 To arrDragDropList.Count - 1
                                                If IO.Path.GetFileName(arrDragDropList(intItem)).StartsWith("FD") = True Then
                                                    EditHashTable(IO.Path.GetFileName(IO.Path.GetDirectoryName(arrDragDropList(intItem))), True)
                                                End If
                                            Next
                                        End If

                                        objMain.tbtnPaste.Enabled = False
                                        objMain.mnuPaste.Enabled = False
                                    End If
                                End If
                                arrDragDropList.Clear()
                            ElseIf strCutorCopy = "Cut" Then
                                For intItem As Integer = 0 To arrCutCopyList.Count - 1
                                    If IO.Path.GetFileName(arrCutCopyList(intItem)).StartsWith("FD") = True Then
                                        EditHashTable(IO.Path.GetFileName(IO.Path.GetDirectoryName(arrCutCopyList(intItem))), True)
                                    End If
                                Next

                                arrCutCopyList.Clear()
                                strCutorCopy = ""
                                objMain.tbtnPaste.Enabled = False
                                objMain.mnuPaste.Enabled = False
                            End If
                            blnDragOrCopy = False
                            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                If blnClickOnGrid = True Then
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                Else
                                    If cutNode IsNot Nothing Then
                                        objMain.RefreshTree(cutNode)
                                    End If
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                End If
                            End If
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End If

                ' Reached when the tab page is not the search page and the root tag does not start
                ' with "DV"; nothing is pasted.
                Return False
            Catch ex As Exception
                ' The full exception text is always logged. It is shown in a message box only when
                ' show_error is True, and the paste reports False.
                WriteLog(ex.ToString)
                If show_error = True Then MsgBox(ex.ToString)
                Return False
            Finally
                ' The guard is cleared first, so a new paste is possible even after an error.
                ' Inside a VB function, FilePaste without parentheses reads the function's own
                ' result variable and does not call it again. The tab page is therefore refilled
                ' only when the result is True and the search page is not selected. SetMainForm
                ' and the default cursor run on every exit.
                blnPastOperation = False
                If FilePaste Then
                    If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                        objMain.FillTabPage()
                    End If

                End If
                SetMainForm()
                DefaultCursorSB()
            End Try
        End If
    End Function
#End Region

End Class
