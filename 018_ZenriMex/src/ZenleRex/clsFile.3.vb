' Imports a set of files and folders into the document store, one row of the shared dsFile
' "Container" table at a time, with a progress form that can cancel the run. For each row it
' inserts the folder, then the file, inside a transaction it owns only when none is already open.
' It then optionally records a new version of a duplicate file, transfers the file through Socket,
' and removes or recycles the source according to the cut/copy, drag and import-delete flags.
' Duplicates also send DEL5/COP5 commands over mySocket so the mirror location stays in step. The
' user's Yes/No answers arrive through strPPMsg and blnNo, which InsertFolder and InsertFile may
' change between steps, so each step re-checks them.
Imports ZenriMex
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Collections
Imports System.String
Imports FirebirdSql.Data.FirebirdClient
Imports System.Management

Namespace Global.ZenleRex
Partial Public Class clsFile

#Region "Declarations"

#End Region


#Region "Upload File And Folder"

    ''' <summary>
    ''' Returns True once every row has been processed or the loop has ended early by cancel,
    ''' failure or a declined prompt; returns False only when an exception is caught. An empty
    ''' Container table also ends in the Catch, because the folder update after the loop reads
    ''' Rows(0).
    ''' </summary>
    Private Shared Function UploadFile() As Boolean
        ' True only while this iteration opened the transaction itself, so commit and rollback are
        ' left to the outer owner when one was already open.
        Dim blnCallCommitRB As Boolean
        Dim thumbnail As Byte()
        objProg = New frmProgress(True)
        Try
            Dim lngRowIndex As Integer
            Dim intCounter As Integer
            arrPPFolder = New ArrayList
            ' One progress step per Container row; lblNextRow adds one step for each row,
            ' including skipped rows.
            objProg.pbcFile.Properties.Maximum = dsFile.Tables("Container").Rows.Count
            CType(objProg, Form).Owner = objMain
            objProg.Show()
            If dsFile.Tables("Container").Rows.Count > 0 Then
                ' The destination folder id is the last segment of the first row's
                ' DestinationFilePath. Every row is assumed to share this destination, since the
                ' same value is used again for the folder update after the loop.
                EditHashTable(IO.Path.GetFileName(dsFile.Tables("Container").Rows(0).Item("DestinationFilePath")), True)
                If blnImport Then
                    If Not frmImport Is Nothing Then
                        frmImport.Activate()
                        frmImport.Select()
                        ' In import mode the import form is brought forward and then hidden, and
                        ' DoEvents lets that repaint happen before the long loop starts.
                        frmImport.Visible = False
                    End If
                    Application.DoEvents()
                End If
            End If
            ' Reset before the loop so that a False seen after it can only come from this run.
            ' That False triggers the A127 message at the end.
            blnGlbCheckRights = True
            For lngRowIndex = 0 To dsFile.Tables("Container").Rows.Count - 1
                ' The cancel request is cleared as it is consumed, so the next import does not
                ' stop on its first row.
                If blnCancelProg = True Then
                    blnCancelProg = False
                    Exit For
                End If
                If strPPMsg = "No" Then
                    ' While the answer is "No", rows whose parent folder equals strParPath are
                    ' skipped without touching the database, but they still advance the progress
                    ' bar.
                    If dsFile.Tables("Container").Rows(lngRowIndex).Item("ParentFolderPath") = strParPath Then
                        GoTo lblNextRow
                    End If
                End If
                ' Cleared for each row that is not skipped, so the skip only continues through
                ' consecutive rows that share the declined parent.
                strParPath = String.Empty
                'For Progress Bar
                objProg.lblMsg.Text = "Importing files...  " & Replace(dsFile.Tables("Container").Rows(lngRowIndex).Item("filename"), "&", "&&")

                objProg.lblMsg.Update()

                ' blnCancel is not reset here, unlike blnCancelProg, so once set it also stops the
                ' InsertFolder and InsertFile checks below.
                If blnCancel = True Then
                    Exit For
                End If
                blnCallCommitRB = False

                '''''''''''''''''''''''''Call for insert folder'''''''''''''''''''''''
                If objDB.blnTran = False Then
                    objDB.BeginTran()
                    blnCallCommitRB = True
                Else
                    blnCallCommitRB = False
                End If
                ' InsertFolder runs first for every row so the file's parent exists before
                ' InsertFile. A failure shows A61, undoes only this iteration's own transaction,
                ' and ends the whole import.
                If InsertFolder(lngRowIndex) = False Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A61"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    If blnCallCommitRB = True Then
                        objDB.RollbackTran()
                    End If
                    Exit For
                End If
                If blnCancel = True Then
                    If blnCallCommitRB = True Then
                        objDB.RollbackTran()
                    End If
                    Exit For
                End If
                ' InsertFolder may have asked the user, so the answer is checked again. A declined
                ' folder rolls back anything this iteration wrote, and the file step below is
                ' skipped.
                If blnNo Or strPPMsg = "No" Or strPPMsg = "No All" Then
                    If blnCallCommitRB = True Then
                        objDB.RollbackTran()
                    End If
                End If
                ' The file is only processed when nothing was declined; an empty strPPMsg means no
                ' question was asked.
                If blnNo = False And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then
                    '''''''''''''''''''''''' Call for insert file''''''''''''''''''''
                    If InsertFile(lngRowIndex) = False Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A61"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        If blnCallCommitRB = True Then
                            objDB.RollbackTran()
                        End If
                        Exit For
                    End If
                    If blnCancel = True Then
                        If blnCallCommitRB = True Then
                            objDB.RollbackTran()
                        End If
                        Exit For
                    End If

                    ' InsertFile may also change strPPMsg. If the user has now said No, the owned
                    ' transaction is rolled back and the nested block below is skipped for this
                    ' row.
                    If strPPMsg = "No" Or strPPMsg = "No All" Then
                        If blnCallCommitRB = True Then
                            objDB.RollbackTran()
                        End If
                    End If
                    If blnNo = False And (strPPMsg = "Yes" Or strPPMsg = "Yes All" Or strPPMsg = "") Then

                        ' The thumbnail comes from the row's Thumbnail column only when SFilePath
                        ' is non-empty and the column is not DBNull; otherwise Nothing is written.
                        ' The first two characters of SFilePath are read, so a path shorter than
                        ' two characters raises an exception that ends the run through the Catch.
                        thumbnail = Nothing
                        If dsFile.Tables("Container").Rows(lngRowIndex).Item("SFilePath") <> "" Then

                            If dsFile.Tables("Container").Rows(lngRowIndex).Item("SFilePath").ToString.Substring(0, 2) = "FD" Or dsFile.Tables("Container").Rows(lngRowIndex).Item("SFilePath").ToString.Substring(0, 2) = "FL" Then

                                'Added on 22 Aug 2013 For dragging pdf file
                                If Not IsDBNull(dsFile.Tables("Container").Rows(lngRowIndex)("Thumbnail")) Then

                                    thumbnail = dsFile.Tables("Container").Rows(lngRowIndex).Item("Thumbnail")
                                Else
                                    thumbnail = Nothing
                                End If

                            Else
                                If Not IsDBNull(dsFile.Tables("Container").Rows(lngRowIndex)("Thumbnail")) Then
                                    thumbnail = dsFile.Tables("Container").Rows(lngRowIndex).Item("Thumbnail")
                                Else
                                    thumbnail = Nothing
                                End If
                            End If

                        End If

                        ' blob_field is always the first parameter, so both UPDATE statements
                        ' below can write the thumbnail. The lists are shared fields, recreated
                        ' per row and cleared after a successful transfer.
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("blob_field")
                        arrValue.Add(thumbnail)

                        '' Change for version
                        If blnCreateVersion = True And (blnImport = True Or blnScan = True) And blnDupFile = True Then

                            Dim dblVerSourceSize As Double
                            Dim strversionID As String
                            clsVer = New clsVer_Audit

                            dblVerSourceSize = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & strMaxFileID & "'", False)
                            ' Addversion receives the stored path of the current content,
                            ' strDestPath\fileid plus extension. For example, "D:\Store", "FL10"
                            ' and "a.pdf" give "D:\Store\FL10.pdf". It returns the version id that
                            ' names the copy made below.
                            strversionID = clsVer.Addversion(strMaxFileID, strDestPath & "\" & strMaxFileID & IO.Path.GetExtension(dsFile.Tables("Container").Rows(lngRowIndex).Item("filename").ToString), dblVerSourceSize, GetServerDateTime(), False, CurrentVnotes, "")
                            AddEvent(strMaxFileID, AuditEvent.NewVersion, False)
                            Dim arrSizeParam As New ArrayList
                            Dim arrSizeValue As New ArrayList
                            arrSizeParam.Add("filesize")
                            arrSizeValue.Add(dsFile.Tables("Container").Rows(lngRowIndex).Item("FILESIZE"))
                            arrSizeParam.Add("fileid")
                            arrSizeValue.Add(strMaxFileID.ToString.Trim)
                            ' The container row now carries the size of the incoming file.
                            objDB.cmdExecuteNonQuery("Update Container set FILESIZE = @filesize where FileID = @fileid", arrSizeParam, arrSizeValue)

                            arrParam.Add("filedesc")
                            arrValue.Add(CStr(dsFile.Tables("Container").Rows(lngRowIndex).Item("fileDesc")))
                            arrParam.Add("versionnote")
                            arrValue.Add(strVersionNote)
                            arrParam.Add("versionowner")
                            arrValue.Add(strUserId & " ")
                            arrParam.Add("ocr_flag")
                            arrValue.Add(dsFile.Tables("Container").Rows(lngRowIndex).Item("OCR_FLAG"))
                            arrParam.Add("pagecount")
                            arrValue.Add(dsFile.Tables("Container").Rows(lngRowIndex).Item("PageCount"))
                            arrParam.Add("fileid")
                            arrValue.Add(strMaxFileID)
                            ' Timestamps are built into the SQL text as MM-dd-yyyy HH:mm:ss from
                            ' the server clock. INDEXFLG is set to 'N', and the description, note,
                            ' owner, OCR flag, page count and thumbnail come from the incoming
                            ' row.
                            objDB.cmdExecuteNonQuery("Update CONTAINER set  FILECREATEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "', FILEMODIFIEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "', FILEACCESSEDDATE = '" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & " filedesc= @filedesc, VERSIONNOTE = @versionnote, " & " VERSIONOWNER = @versionowner, " & " INDEXFLG='N',OCR_FLAG = @ocr_flag, PageCount = @pagecount,thumbnail= @blob_field " & " where fileid = @fileid", arrParam, arrValue)

                            'Add file to mirror folder in Filepath server
                            mySocket.SendMessage(mySocket.clientsocket, "COP5" & strDestPath & "\" & strMaxFileID & IO.Path.GetExtension(dsFile.Tables("Container").Rows(lngRowIndex).Item("filename").ToString) & ">" & strDestPath & "\" & strversionID & IO.Path.GetExtension(dsFile.Tables("Container").Rows(lngRowIndex).Item("filename").ToString) & ">")

                            mySocket.RecevieMessage()
                        ElseIf blnCreateVersion = True AndAlso dsFile.Tables("Container").Rows(lngRowIndex).Item("Fileid").ToString.StartsWith("FL") Then

                            arrParam.Add("filedesc")
                            arrValue.Add(CStr(dsFile.Tables("Container").Rows(lngRowIndex).Item("fileDesc")))
                            arrParam.Add("versionnote")
                            arrValue.Add(strVersionNote.ToString.Trim)
                            arrParam.Add("versionowner")
                            arrValue.Add(strUserId & " ")
                            arrParam.Add("ocr_flag")
                            arrValue.Add(dsFile.Tables("Container").Rows(lngRowIndex).Item("OCR_FLAG"))
                            arrParam.Add("pagecount")
                            arrValue.Add(dsFile.Tables("Container").Rows(lngRowIndex).Item("PageCount"))
                            arrParam.Add("fileid")
                            arrValue.Add(strMaxFileID)
                            objDB.cmdExecuteNonQuery("Update CONTAINER set  FILECREATEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "', FILEMODIFIEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "', FILEACCESSEDDATE = '" & Format(GetServerDateTime(), "MM-dd-yyyy HH:mm:ss") & "'," & " filedesc= @filedesc, VERSIONNOTE = @versionnote, " & " VERSIONOWNER = @versionowner, " & " INDEXFLG='N',OCR_FLAG = @ocr_flag,PageCount = @pagecount,thumbnail= @blob_field " & " where fileid = @fileid", arrParam, arrValue)
                        End If

                        ' The database work for this row is committed before the file is
                        ' transferred, so a failed transfer cannot roll it back.
                        If blnCallCommitRB = True Then
                            If objDB.blnTran Then
                                objDB.CommitTran()
                            End If
                        End If
                        objDB.MemoryRefresh()
                        ' Socket moves the file content itself. If a new file fails to transfer,
                        ' its already committed container row is deleted and the import stops. A
                        ' failed duplicate instead jumps to lblCheck, which skips source deletion,
                        ' import cleanup and mirror commands.
                        If Socket(lngRowIndex) = False Then
                            If blnDupFile = False Then
                                Dim arrDelParam As New ArrayList
                                Dim arrDelValue As New ArrayList
                                arrDelParam.Add("fileid")
                                arrDelValue.Add(strMaxFileID.ToString)
                                objDB.cmdExecuteNonQuery("Delete from container where  fileid = @fileid", arrDelParam, arrDelValue)
                                Exit For
                            End If
                            GoTo lblCheck
                        End If
                        arrParam.Clear()
                        arrValue.Clear()

                        ' A drag without blnFlagDragCopy, or a "Cut", removes the source file.
                        ' Nothing is removed when blnOuttoIn is set.
                        If blnDragOrCopy = True AndAlso blnFlagDragCopy = False Then
                            If blnOuttoIn = False Then

                                DeleteFileFromSource(lngRowIndex)
                            End If

                        Else
                            If (strCutorCopy = "Cut") Then
                                If blnOuttoIn = False Then
                                    DeleteFileFromSource(lngRowIndex)
                                End If
                            End If
                        End If


                        'Delete file from source in case of import.
                        If blnImport = True And blnImportDelete = True Then

                            ' A row directly under "\File" is a single imported file, so its own
                            ' source path is recycled and its entry is removed at once.
                            If dsFile.Tables("Container").Rows(lngRowIndex).Item("ParentFolderPath") = _
                                "\File" Then
                                If System.IO.File.Exists(dsFile.Tables("Container").Rows(lngRowIndex)("SFilepath")) Then
                                    SHFileOperation.MoveToRecycleBinSuppress(dsFile.Tables("Container").Rows(lngRowIndex)("SFilepath"))
                                End If
                                frmImport.arrImpFilesFolders.RemoveAt(0)

                            ElseIf lngRowIndex + 1 < dsFile.Tables("Container").Rows.Count Then
                                ' A top-level folder is recycled only after its last row. That is
                                ' detected when the next row's SFilePath no longer contains the
                                ' folder path, compared case-insensitively, where InStr returns 0.
                                ' For example, with "C:\Docs" pending and next path
                                ' "C:\Other\b.txt", "C:\Docs" is recycled.
                                If InStr(dsFile.Tables("Container").Rows(lngRowIndex + 1).Item("SFilePath"), frmImport.arrImpFilesFolders(0), CompareMethod.Text) <= 0 Then
                                    '' to avoid the validation of ""
                                    If dsFile.Tables("Container").Rows(lngRowIndex + 1).Item("SFilePath").ToString.Trim <> "" Then
                                        If System.IO.Directory.Exists(frmImport.arrImpFilesFolders(0)) Then
                                            SHFileOperation.MoveToRecycleBinSuppress(frmImport.arrImpFilesFolders(0))
                                        End If
                                        frmImport.arrImpFilesFolders.RemoveAt(0)
                                    End If
                                End If
                            Else
                                ' On the last row, the remaining pending folder is recycled.
                                If System.IO.Directory.Exists(frmImport.arrImpFilesFolders(0)) Then
                                    SHFileOperation.MoveToRecycleBinSuppress(frmImport.arrImpFilesFolders(0))
                                End If
                                frmImport.arrImpFilesFolders.RemoveAt(0)
                            End If
                        End If



                        '''''''' Send del5 command to mirror if duplicate 
                        If blnDupFile = True And blnImport = False And blnScan = False Then
                            If (arrDestination IsNot Nothing AndAlso arrDestination.Count > 0) Then
                                For intCounter = 0 To arrDestination.Count - 1
                                    mySocket.SendMessage(mySocket.clientsocket, "DEL5" & arrDestination(intCounter) & ">")
                                    If mySocket.RecevieMessage = False Then
                                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A80"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    End If
                                Next
                            End If
                            If (arrSource IsNot Nothing AndAlso arrSource.Count > 0) Then
                                Dim arrSourcefilepath() As String
                                Dim i As Integer
                                For i = 0 To arrSource.Count - 1
                                    arrSourcefilepath = Microsoft.VisualBasic.Strings.Split(arrSource(i).ToString, ">")
                                    mySocket.SendMessage(mySocket.clientsocket, "COP5" & arrSourcefilepath(0) & ">" & arrSourcefilepath(1) & ">")
                                    If mySocket.RecevieMessage = False Then
                                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A80"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    End If
                                    ' The source copy on the mirror is deleted only for a move.
                                    ' That is a plain drag without blnFlagDragCopy, or an
                                    ' operation whose strCutorCopy is "CUT" in any letter case;
                                    ' anything else continues with the next entry.
                                    If blnDragOrCopy = False Then
                                        If strCutorCopy Is Nothing OrElse strCutorCopy.ToUpper <> "CUT" Then
                                            Continue For
                                        End If
                                    ElseIf blnFlagDragCopy = True Then
                                        If strCutorCopy Is Nothing OrElse strCutorCopy.ToUpper <> "CUT" Then
                                            Continue For
                                        End If
                                    End If

                                    mySocket.SendMessage(mySocket.clientsocket, "DEL5" & arrSourcefilepath(0) & ">")
                                    If mySocket.RecevieMessage = False Then
                                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A80"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                    End If
                                Next
                            End If
                        End If
' Failed duplicate transfers rejoin here, so the tab refresh and final folder cleanup still
' happen.
lblCheck:

                        ' Focus on source tree node if file is cut and paste

                        If blnDragOrCopy = True Then
                            If blnDragOrCopy = True Then
                                If (blnFlagDragCopy = False) Then
                                    If htTabCollection.ContainsKey(IO.Path.GetFileName(IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(lngRowIndex)("SFilePath")))) Then
                                        ' Marks the tab named after the folder that held the
                                        ' source file, found from SFilePath's parent directory
                                        ' name, so that folder is refilled after the cut.
                                        htTabCollection(IO.Path.GetFileName(IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(lngRowIndex)("SFilePath")))) = "TRUE" 'fill folder from where cut is performed for drag and drop at last thats why check for last file 
                                    End If
                                    ' Source folders are removed only after the last row, because
                                    ' earlier rows may still need files from them.
                                    If lngRowIndex = dsFile.Tables("Container").Rows.Count - 1 Then
                                        If blnOuttoIn = False Then
                                            DeleteFolderFromSouce()
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            If strCutorCopy = "Cut" Then
                                ' Rows with an empty SFilePath are skipped here because
                                ' GetDirectoryName would have no folder to mark.
                                If (Not dsFile.Tables("Container").Rows(lngRowIndex).Item("SFilePath") = "") Then
                                    If htTabCollection.ContainsKey(IO.Path.GetFileName(IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(lngRowIndex)("SFilePath")))) Then
                                        htTabCollection(IO.Path.GetFileName(IO.Path.GetDirectoryName(dsFile.Tables("Container").Rows(lngRowIndex)("SFilePath")))) = "TRUE" 'fill folder from where cut is performed for drag and drop at last thats why check for last file 
                                    End If
                                End If
                                If lngRowIndex = dsFile.Tables("Container").Rows.Count - 1 Then
                                    If blnOuttoIn = False Then
                                        DeleteFolderFromSouce()
                                    End If
                                End If
                            End If
                        End If

                    ElseIf blnNo Then
                        ' The file step was declined, so anything this iteration wrote is rolled
                        ' back, but only if the transaction is still open.
                        If blnCallCommitRB = True Then
                            If objDB.blnTran Then
                                objDB.RollbackTran()
                            End If
                        End If
                    End If

                    ' "Yes" and "No" answered for a top-level file apply to that file only and are
                    ' cleared. "Yes All" and "No All" stay in force for later rows.
                    If dsFile.Tables("Container").Rows(lngRowIndex).Item("ParentFolderPath") = "\File" AndAlso (strPPMsg = "Yes" Or strPPMsg = "No") Then
                        strPPMsg = ""
                    End If
                End If

lblNextRow:
                ' DoEvents after each row lets the progress form process its cancel button, which
                ' sets the flags checked at the top of the loop.
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()
                Application.DoEvents()
            Next
            Dim arrFolderParam As New ArrayList
            Dim arrFolderValue As New ArrayList
            arrFolderParam.Add("folderid")
            arrFolderValue.Add(IO.Path.GetFileName(dsFile.Tables("Container").Rows(0).Item("DestinationFilePath")))
            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERMODIFIEDDATE ='" & Format(GetServerDateTime(), "MM-dd-yyyy H:mm:ss") & "' where FOLDERID = @folderid", arrFolderParam, arrFolderValue)
            ' Shown at most once per run, then reset so later imports start clean.
            If blnShowOWMsg Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A127"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                blnShowOWMsg = False
            End If

            'Added on 1 oct 2012 for showing msg if user has write permission on folder to store owner
            If blnOWRights = True Then
                XtraMessageBox.Show(Message("A75"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End If
            ' Some step in the loop has cleared the rights flag. It is restored before the message
            ' so the next run starts from True.
            If blnGlbCheckRights = False Then
                blnGlbCheckRights = True
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A127"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            ' Returns focus to the main form when a step asked for it, and clears the request.
            If blnActivate = True Then
                objMain.Activate()
                objMain.Select()
                blnActivate = False
            End If
            Return True


        Catch ex As Exception
            ' Any exception ends the whole import and is logged; the full text is shown only when
            ' Show_Error is on.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            ' Rolls back only a transaction this iteration opened and that is still open. Earlier
            ' rows that were already committed stay in place.
            If blnCallCommitRB = True Then
                If objDB.blnTran Then
                    objDB.RollbackTran()
                End If
            End If
            Return False
        Finally
            ' Runs on every exit path, so import-delete must be enabled again before each import
            ' and the progress form never stays open.
            blnImportDelete = False
            objProg.Close()

        End Try

    End Function


#End Region


End Class
End Namespace
