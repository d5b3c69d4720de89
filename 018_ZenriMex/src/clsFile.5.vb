' Two shared routines walk the rows of the "CONTAINER" table in dsFile and write each row to the
' database while a shared frmProgress form shows progress. UploadFile inserts a folder and then a
' file for each row. Shared flags set elsewhere (strPPMsg, blnNo, blnBypass, blnCancel) decide
' whether each row's transaction is committed or rolled back. It also gathers source path parts
' into arrNotDeleted before it may call DeleteFolderFromSouce. CutPastFileFolder runs a simpler
' per-row InsertFileFolder with commit or rollback. Both call NotDoneFileFolderTable before
' looping, show frmErrorFileList afterwards when dsNotDoneFileFolders has rows, and reset
' blnImportDelete in Finally.
Imports System.IO
Imports DVCommon
Imports DVCommon.ModMain

Partial Public Class clsFile
    ''' <summary>
    ''' When nonzero, this sets the progress bar maximum in place of the row count; zero means use
    ''' the row count.
    ''' </summary>
    Public Shared iFileCount As Integer
    ''' <summary>
    ''' UploadFile closes and disposes objProg in Finally only when this is set, so a caller can
    ''' keep one progress form across several calls.
    ''' </summary>
    Public Shared blncloseProgressBar As Boolean
    Public Shared blnShowProgressBar As Boolean
    ''' <summary>
    ''' While strPPMsg is "No", rows whose PARENTFOLDERPATH equals this value are skipped; any other
    ''' row resets it to empty.
    ''' </summary>
    Private Shared strParPath As String
    ''' <summary>
    ''' Returns True when the loop and the end-of-run steps finish without an exception, including
    ''' when the loop is cancelled, and False only from the Catch block.
    ''' </summary>
    Private Shared Function UploadFile() As Boolean
        Dim blnSTran As Boolean
        ' A paste of copied vault items shows no progress bar, but the rows' loop writes its label.
        If blnShowProgressBar OrElse objProg Is Nothing OrElse objProg.IsDisposed Then
            objProg = New frmProgress(True)
        End If

        Dim blnCTran As Boolean = False
        ' Each upload starts with an empty mailEntryIdPathCollection.
        mailEntryIdPathCollection.Clear()
        Try
            If blnShowProgressBar Then
                ' For example, five rows and iFileCount = 0 give a maximum of 5; iFileCount = 3
                ' gives 3 whatever the row count.
                If iFileCount = 0 Then
                    objProg.pbcFile.Properties.Maximum = dsFile.Tables("CONTAINER").Rows.Count
                Else
                    objProg.pbcFile.Properties.Maximum = iFileCount
                End If
                objProg.Owner = objMain
                objProg.Show()
            End If

            'Task:2108
            'Task :2385
            If dsFile.Tables("CONTAINER").Rows.Count > 0 Then
                ' Only the first row's destination file name is passed, so this runs once per
                ' upload, and an empty table skips both this and hiding the import form.
                EditHashTable(Path.GetFileName(dsFile.Tables("CONTAINER").Rows(0)("DESTINATIONFILEPATH")), True)
                If blnImport = True Then
                    If frmImport IsNot Nothing AndAlso Not frmImport.IsDisposed Then
                        frmImport.Activate()
                        frmImport.Select()
                        frmImport.Visible = False
                    End If
                    ' DoEvents lets the hidden import form and the progress form repaint before
                    ' the long loop starts.
                    Application.DoEvents()
                End If
            End If
            ' This prepares dsNotDoneFileFolders, whose first table is read after the loop to
            ' decide whether to show the error list.
            NotDoneFileFolderTable()
            blnGlbCheckRights = True
            For iIndex As Integer = 0 To dsFile.Tables("CONTAINER").Rows.Count - 1
                If blnCancelProg Then
                    ' The flag is cleared so the next run doesn't stop at once. blnCTran records
                    ' the cancel so the source folders are not deleted after the loop.
                    blnCancelProg = False
                    blnCTran = True
                    Exit For
                End If
                ' An empty Then branch means a matching row is skipped but still advances the
                ' progress bar.
                If strPPMsg = "No" AndAlso dsFile.Tables("CONTAINER").Rows(iIndex)("PARENTFOLDERPATH") = strParPath Then
                Else
                    strParPath = String.Empty
                    ' Ampersands are doubled so the label shows a literal "&" instead of treating
                    ' it as a mnemonic marker.
                    objProg.lblMsg.Text = My.Resources.Importing_files & "  " & Replace(dsFile.Tables("CONTAINER").Rows(iIndex)("FILENAME"), "&", "&&")
                    objProg.lblMsg.Update()
                    If blnCancel Then Exit For

                    ' For example, SFILEPATH "C:\a\b\x.txt" gives "C:\a\b". If that text occurs
                    ' anywhere in strBypassFolderList (case-insensitive), the row is skipped,
                    ' unless its parent is "\File".
                    If blnBypass AndAlso dsFile.Tables("CONTAINER").Rows(iIndex)("PARENTFOLDERPATH") <> "\File" AndAlso
                                        InStr(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH").ToString().Substring(0, dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH").ToString().LastIndexOf("\")), strBypassFolderList, CompareMethod.Text) > 0 Then
                        'Do Nothing in case Folder Bypassed
                    Else
                        ' A transaction is begun only if none is open. blnSTran records that this
                        ' routine owns it, so rows inside an outer transaction are never committed
                        ' or rolled back here.
                        If objDB.blnTran = False Then
                            objDB.BeginTran()
                            blnSTran = True
                        Else
                            blnSTran = False
                        End If
                        ' A failed folder insert rolls back and sets blnCancelOverwrite; the file
                        ' insert for that row is then skipped.
                        If InsertFolder(iIndex) = False Then
                            If blnSTran = True Then
                                objDB.RollbackTran()
                                blnCancelOverwrite = True
                            End If
                        Else
                            If blnCancel Then
                                If Not blnSTran Then
                                    Exit For
                                Else : objDB.RollbackTran() : Exit For
                                End If

                            End If
                            ' A "No" answer undoes the folder insert. The following condition also
                            ' excludes the file insert for the same answers.
                            If blnNo = True Or strPPMsg = "No" Or strPPMsg = "No All" Then
                                If blnSTran AndAlso objDB.blnTran Then objDB.RollbackTran()
                            End If
                            If blnNo = False And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then
                                If InsertFile(iIndex) = False Then
                                    If blnSTran = True Then
                                        objDB.RollbackTran()
                                        blnCancelOverwrite = True
                                    End If

                                    If blnImport = False And blnScan = False Then
                                        ' On a failed insert during drag/copy or cut, every
                                        ' segment of the source directory is kept. "C:\a\b\x.txt"
                                        ' adds "C:", "a" and "b" once each.
                                        If (blnDragOrCopy = True AndAlso blnFlagDragCopy = False) OrElse (strCutorCopy = "Cut") Then
                                            Dim sSplit() As String = Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH").ToString()).Split(New Char() {"\"c})
                                            For Each s As String In sSplit
                                                If Not arrNotDeleted.Contains(s) Then
                                                    arrNotDeleted.Add(s)
                                                End If
                                            Next
                                        End If
                                    End If
                                    If blnImport = True OrElse blnScan = True Then
                                        ' Import and scan instead add the whole directory, e.g.
                                        ' "C:\a\b", without a duplicate check.
                                        arrNotDeleted.Add(Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH").ToString()))
                                    End If
                                Else
                                    If blnCancel Then
                                        If Not blnSTran Then
                                            Exit For
                                        Else
                                            objDB.RollbackTran()
                                            Exit For
                                        End If
                                    End If
                                    ' When the file is declined or bypassed, the row is rolled
                                    ' back and only the flag that applied is reset. The kept
                                    ' segments include the file name without extension:
                                    ' "C:\a\b\x.txt" adds "C:", "a", "b" and "x".
                                    If blnNo = True Or strPPMsg = "No" Or strPPMsg = "No All" Or blnBypass = True Then
                                        If blnSTran AndAlso objDB.blnTran Then objDB.RollbackTran()
                                        If blnBypass Then
                                            blnBypass = False
                                        Else : blnNo = False
                                        End If
                                        Dim sSplit() As String = (Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH").ToString()) + "\" + Path.GetFileNameWithoutExtension(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH").ToString())).Split(New Char() {"\"c})
                                        For Each s As String In sSplit
                                            If Not arrNotDeleted.Contains(s) Then
                                                arrNotDeleted.Add(s)
                                            End If
                                        Next
                                    ElseIf blnNo = False And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then
                                        ' The commit comes before DELETE_UPLOADFILE, so the row's
                                        ' source is removed only after its database rows are
                                        ' saved.
                                        If blnSTran AndAlso objDB.blnTran Then objDB.CommitTran()
                                        objDB.MemoryRefresh()
                                        DELETE_UPLOADFILE(iIndex)
                                    End If
                                    ' A one-time "Yes" or "No" answer is cleared at a top-level
                                    ' "\File" row, while "Yes All" and "No All" carry on to later
                                    ' rows.
                                    If dsFile.Tables("CONTAINER").Rows(iIndex)("PARENTFOLDERPATH") = "\File" AndAlso (strPPMsg = "Yes" Or strPPMsg = "No") Then
                                        strPPMsg = ""
                                    End If
                                End If
                            End If

                        End If
                    End If

                End If
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
                Application.DoEvents()
            Next
            'as we are now deleting files from server as soon as archived so no need to delete the complete folder at the end.
            If Not blnCTran Then
                If Not blnImport AndAlso Not blnScan Then
                    If blnDragOrCopy AndAlso blnFlagDragCopy = False Then
                        If Not blnOuttoIn Then
                            DeleteFolderFromSouce()
                        End If
                    ElseIf strCutorCopy = "Cut" AndAlso Not blnOuttoIn Then
                        DeleteFolderFromSouce()

                    End If
                End If
            Else
                blnCTran = False
            End If
            If dsNotDoneFileFolders.Tables(0).Rows.Count > 0 Then
                ' Rows that could not be processed are listed in a topmost modal dialog before
                ' control returns to the caller.
                Dim objErrorFileList As Form = New frmErrorFileList(dsNotDoneFileFolders.Tables(0), True)
                objErrorFileList.TopMost = True
                objErrorFileList.ShowDialog()
            End If
            If blnActivate Then
                objMain.Activate()
                objMain.Select()
                blnActivate = False
            End If
            UploadFile = True
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then MsgBox(exp.ToString)
            ' The rollback runs only when this routine began the open transaction.
            If blnSTran Then
                If objDB.blnTran Then objDB.RollbackTran()
            End If
            UploadFile = False
        Finally
            blnImportDelete = False
            If blncloseProgressBar Then
                objProg.Close()
                objProg.Dispose()
            End If
            ' The table set is emptied and disposed after every run, so it must be prepared again
            ' by NotDoneFileFolderTable before the next read.
            If Not dsNotDoneFileFolders Is Nothing Then
                dsNotDoneFileFolders.Tables.Clear()
                dsNotDoneFileFolders.Clear()
                dsNotDoneFileFolders.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' strDestId goes only to EditHashTable. A new progress form is always created and always
    ''' closed in Finally, whatever the outcome.
    ''' </summary>
    Private Shared Function CutPastFileFolder(ByVal strDestId As String) As Boolean
        Dim blnSTran As Boolean
        objProg = New frmProgress(True)
        Try
            objProg.pbcFile.Properties.Maximum = dsFile.Tables("CONTAINER").Rows.Count
            objProg.Owner = objMain
            objProg.Show()
            EditHashTable(strDestId, True)
            NotDoneFileFolderTable()
            For iIndex As Integer = 0 To dsFile.Tables("CONTAINER").Rows.Count - 1
                objProg.lblMsg.Text = My.Resources.Importing_files & "  " & Replace(dsFile.Tables("CONTAINER").Rows(iIndex)("FILENAME"), "&", "&&")
                objProg.lblMsg.Update()
                ' Cancel is checked after the label update, so the cancelled row's name is shown
                ' but the row is not processed.
                If blnCancelProg Then
                    blnCancelProg = False
                    Exit For
                End If
                If blnCancel Then
                    Exit For
                Else
                    ' After "No All", the remaining rows are skipped but each still advances the
                    ' progress bar.
                    If strPPMsg <> "No All" Then
                        If objDB.blnTran = False Then
                            objDB.BeginTran()
                            blnSTran = True
                        Else
                            blnSTran = False
                        End If

                        If InsertFileFolder(iIndex) = True Then
                            If blnSTran AndAlso objDB.blnTran Then
                                objDB.CommitTran()
                                ' After a commit, a row whose FFID starts with "FD" has the tab
                                ' with that id closed.
                                If dsFile.Tables("CONTAINER").Rows(iIndex)("FFID").ToString().StartsWith("FD") Then
                                    CloseTab(dsFile.Tables("CONTAINER").Rows(iIndex)("FFID").ToString())
                                End If

                            End If
                        Else
                            If blnSTran AndAlso objDB.blnTran Then
                                objDB.RollbackTran()
                            End If

                        End If
                    End If
                End If
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
                Application.DoEvents()
            Next

            If dsNotDoneFileFolders.Tables(0).Rows.Count > 0 Then
                Dim objErrorFileList As Form = New frmErrorFileList(dsNotDoneFileFolders.Tables(0), True)
                objErrorFileList.TopMost = True
                objErrorFileList.ShowDialog()
            End If
            CutPastFileFolder = True
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then MsgBox(exp.ToString)
            CutPastFileFolder = False
        Finally
            blnImportDelete = False
            objProg.Close()
            ' Clearing dsFile's tables means the caller must reload the "CONTAINER" table before
            ' calling either routine again.
            dsFile.Tables.Clear()
        End Try
    End Function

End Class
