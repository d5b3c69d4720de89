Imports System.IO
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The piece of clsFile the others share: the state of a cut, copy, paste, import or export in
''' progress, the progress window's delegates, and the small operations the other pieces call
''' (cut or copy from the tree, check-out and check-in of the grid's selection, adding one file of
''' the paste table to the vault, the removable drives, removing moved sources).
''' </summary>
Partial Public Class clsFile

    Public Delegate Sub Display(ByVal intMode As Integer, ByVal intValue As Integer)
    Public Delegate Sub DisplayForm()

    ''' <summary>Where an export goes.</summary>
    Public Enum ExportFrom
        Client
        LocalComputer
        CDBurning
        QuickEmail
        DefaultEmailClient
    End Enum

    ''' <summary>How a check-in was asked for: from the client, or from an add-in.</summary>
    Public Enum OpenMode
        other
        Addins
    End Enum

    ''' <summary>The local paths of a drop from outside (files and folders); its first entry is Nothing when the drop is none.</summary>
    Public Shared copyStr(0) As String
    ''' <summary>"CUT" or "COPY" while the clipboard holds vault items (arrCutCopyList).</summary>
    Public Shared strCutorCopy As String = ""
    ''' <summary>The id path of the folder a paste or import goes to.</summary>
    Public Shared strFolderHeaderIDPath As Object = ""
    Public Shared strDupFileMsg As String = ""
    Public Shared strDupFolderMsg As String = ""
    ''' <summary>The local sources of a move that could not be deleted afterwards.</summary>
    Public Shared arrNotDeleted As New ArrayList
    Public Shared blnKeepBoth As Boolean = False
    ''' <summary>A paste of local files (from outside into the vault).</summary>
    Public Shared blnOuttoIn As Boolean = False
    Public Shared blnCancelProg As Boolean = False
    Public Shared blnCheckinClose As Boolean = False
    Public Shared blnFailExport As Boolean = False
    Public Shared blnDragRight As Boolean = False
    Public Shared blnPastOperation As Boolean = False
    Public Shared blnAddinsCheckOut As Boolean = False
    Private Shared dtUnExported As DataTable

    ''' <summary>Puts a tree node's folder on the clipboard, to be moved (cut) or copied.</summary>
    Public Shared Sub FileCutOrCopy(ByVal node As TreeListNode, ByVal blnCopy As Boolean)
        arrCutCopyList.Clear()
        arrCutCopyList.Add(CStr(node("PATH")))
        strCutorCopy = If(blnCopy, "COPY", "CUT")
        blnDragOrCopy = False
        cutNode = If(blnCopy, Nothing, node.ParentNode)
    End Sub

    ''' <summary>
    ''' Checks out the grid's selected files the user may change: each is fetched into the user's
    ''' check-out folder, marked checked out by him (CHECKOUT_FILEFOLDER) and noted in the audit
    ''' trail and the local list of checked-out files. blnAsk: say which could not be.
    ''' </summary>
    Public Shared Function CheckOut(ByVal blnAsk As Boolean) As Boolean
        Dim sbRefused As New Text.StringBuilder
        Dim blnAny As Boolean = False
        For Each intRow As Integer In objMain.gvActiveView.GetSelectedRows()
            Dim strId As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID"))
            Dim strName As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "NAME"))
            If strId Is Nothing OrElse Not strId.StartsWith("FL") Then Continue For
            If IsCheckOut(strId) OrElse Not FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(intRow, "OWNERID")), RIGHT.CREATEVERSION, strId, Nothing) Then
                sbRefused.AppendLine(strName)
                Continue For
            End If
            Dim strLocal As String = CheckedOutFilePath(strId)
            If Not DownloadFile(strLocal, strId, True, False, Nothing, True, True) Then
                sbRefused.AppendLine(strName)
                Continue For
            End If
            objDB.storeProcedureNonQuery("CHECKOUT_FILEFOLDER", New ArrayList From {"INIT", "FFID", "USERID"}, New ArrayList From {1, strId, strUserId})
            AddCheckOutXML(strId, strLocal)
            AddEvent(strId, AuditEvent.CheckedOut, "", AuditAccess.Access)
            objMain.gvActiveView.SetRowCellValue(intRow, "CHECK OUT", strUserId)
            objMain.gvActiveView.SetRowCellValue(intRow, "OUT BY", strUserFullName)
            blnAny = True
        Next
        If blnAsk AndAlso sbRefused.Length > 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A137") & vbNewLine & sbRefused.ToString, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' The caller goes on with the checked-out copy while this is set (Optimize Size).
        objMain.blnCheckoutScan = blnAny
        Return blnAny
    End Function

    ''' <summary>
    ''' Checks in the grid's selected files the user has checked out: the local copy becomes the
    ''' document's new content, as a new version when blnNewVersion (the old content kept in
    ''' FILEVERSION), with the version note of
    ''' strVersionNote; the file stays checked out when blnKeepCheckout. A document row in dtrESID (the
    ''' PDF editor's: ID, NAME, PATH) is checked in through the check-in dialog instead, blnKeepCheckout
    ''' giving back the choice made there; strRemarks is the audit remark a caller may give.
    ''' </summary>
    Public Shared Function CheckIn(ByVal blnNewVersion As Boolean, ByRef blnKeepCheckout As Boolean, ByVal dtrESID As Object, ByVal mode As OpenMode, ByVal strRemarks As String) As Boolean
        If TypeOf dtrESID Is DataRow Then
            Using frm As New frmCheckin_new(CStr(dtrESID("ID")), frmCheckin_new.OpenMode.Addins)
                If frm.ShowDialog() <> DialogResult.OK Then Return False
                blnKeepCheckout = frm.blnKeepCheckout
            End Using
            Return True
        End If
        Dim blnAny As Boolean = False
        For Each intRow As Integer In objMain.gvActiveView.GetSelectedRows()
            Dim strId As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID"))
            If strId Is Nothing OrElse Not IsCheckoutByMe(strId) Then Continue For
            Dim strLocal As String = CheckedOutFilePath(strId)
            Dim data() As Byte = GetBytesFromFile(strLocal)
            If data Is Nothing Then Continue For
            ' A new version keeps the content it replaces as the file's FILEVERSION row, as CHECKIN_FILEFOLDER does.
            If blnNewVersion Then objDB.cmdExecuteNonQuery("INSERT INTO FILEVERSION (FILEID, VERSION, FILESIZE, VERSIONNOTE, USERID, FILECREATEDATE, INDEXFLG, SAVEASEXTNAME, DOCUMENT) SELECT TRIM(FILEID) || 'V' || LPAD(CAST(COALESCE(VERSIONS,1) AS VARCHAR(4)), 4, '0'), COALESCE(VERSIONS,1), FILESIZE, VERSIONNOTE, COALESCE(VERSIONOWNER, OWNERID), COALESCE(FILEMODIFIEDDATE, FILECREATEDDATE), 'N', FILENAME, DOCUMENT FROM CONTAINER WHERE FILEID=@FILEID",
                                     New ArrayList From {"FILEID"}, New ArrayList From {strId})
            objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET DOCUMENT=@DOCUMENT, FILESIZE=@FILESIZE, FILEMODIFIEDDATE=CURRENT_TIMESTAMP, VERSIONS=COALESCE(VERSIONS,1)+@STEP, VERSIONNOTE=@NOTE WHERE FILEID=@FILEID",
                                     New ArrayList From {"DOCUMENT", "FILESIZE", "STEP", "NOTE", "FILEID"}, New ArrayList From {data, data.Length, If(blnNewVersion, 1, 0), strVersionNote, strId})
            If Not blnKeepCheckout Then
                objDB.storeProcedureNonQuery("CHECKOUT_FILEFOLDER", New ArrayList From {"INIT", "FFID", "USERID"}, New ArrayList From {0, strId, strUserId})
                RemoveCheckOutXML(strId)
                objMain.gvActiveView.SetRowCellValue(intRow, "CHECK OUT", DBNull.Value)
                objMain.gvActiveView.SetRowCellValue(intRow, "OUT BY", DBNull.Value)
            End If
            AddEvent(strId, AuditEvent.CheckedIn, If(strRemarks, ""), AuditAccess.Access)
            blnAny = True
        Next
        Return blnAny
    End Function

    ''' <summary>
    ''' The Finally block sets the result to True, so every path, including errors and a missing
    ''' file, returns True. An empty path does nothing. blnLatestVersion is taken as the id-taking
    ''' FileOpen takes it; opening a local copy does not depend on it.
    ''' </summary>
    Public Shared Function FileOpen(ByVal strPath As String, Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blnReadOnly As Boolean = True, Optional ByVal strIDPath As String = "", Optional ByVal blnLatestVersion As Boolean = False)
        Try
            If strPath <> "" Then

                If IO.File.Exists(strPath) = False Then
                    XtraMessageBox.Show(Message("A43"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                If blnOpenwith = False Then
                    If blnReadOnly Then ' Open in read only mode
                        Try
                            ' Copies not opened for editing are marked ReadOnly so external
                            ' programs cannot save over them. Failures are ignored and the open
                            ' continues.
                            IO.File.SetAttributes(strPath, IO.FileAttributes.ReadOnly)
                        Catch ex As Exception

                        End Try
                    End If

                    ' The setting is read again on each call, so a change takes effect without a
                    ' restart.
                    Dim useDVPDFeditor As Boolean = CBool(getXml("useDVPDFeditor"))
                    If strPath.ToLower.EndsWith(".pdf") And useDVPDFeditor Then
                        If Not blnReadOnly Then
                            ' There is at most one editor window per file name. Opening the same
                            ' file again brings that window to the front.
                            If Not hstfrmPdfEditor.Contains(Path.GetFileName(strIDPath)) Then
                                frmobjpdfeditor = New frmPdfEditor(strIDPath, strPath, False, "")
                                hstfrmPdfEditor.Add(Path.GetFileName(strIDPath), frmobjpdfeditor)
                                frmobjpdfeditor.Show()
                            Else
                                hstfrmPdfEditor(Path.GetFileName(strIDPath)).activate()
                            End If

                        Else
                            ' Read-only PDFs go to the shell association even when the built-in
                            ' editor is enabled.
                            Process.Start(strPath)

                        End If
                    Else
                        Process.Start(strPath)

                    End If
                Else 'showing the open with dialog

                    If blnReadOnly Then ' Open in read only mode
                        Try
                            IO.File.SetAttributes(strPath, IO.FileAttributes.ReadOnly)
                        Catch ex As Exception

                        End Try
                    End If

                    ' This shows the Windows "Open with" dialog for the file.
                    Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " + strPath, AppWinStyle.NormalFocus)


                End If
            Else 'if the file path does not exits..resurn the TRUE
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' When no program is associated with the file type, the Open With dialog is shown
            ' instead, after the same read-only marking.
            If ex.Message = "No application is associated with the specified file for this operation" Then
                If blnReadOnly Then ' Open in read only mode
                    Try
                        IO.File.SetAttributes(strPath, IO.FileAttributes.ReadOnly)
                    Catch ex1 As Exception

                    End Try
                End If

                Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " + strPath, AppWinStyle.NormalFocus)


            End If
        Finally
            FileOpen = True
        End Try

    End Function

    ''' <summary>Opens a checked-out document in the client's own editor window, or in its program.</summary>
    Public Shared Sub EditInMelranex(ByVal strFileID As String, ByVal strName As String, ByVal strSEID As String, ByVal strOwnerid As String, ByVal strFolderPath As String)
        Dim strLocal As String = Path.Combine(GetCheckOutPathValue(), strName)
        If Not File.Exists(strLocal) AndAlso Not DownloadFile(strLocal, strFileID, True, False, Nothing, True, True) Then Exit Sub
        Process.Start(strLocal)
        UpdateRecentAccessed(strFileID)
    End Sub

    ''' <summary>
    ''' Adds the row iIndex of the paste or import table (dsFile CONTAINER: a local file, SFILEPATH)
    ''' to the vault as a new file, in the folder InsertFolder made ready for the row (strDestPath:
    ''' the destination, or the folder made below it for a file of a copied folder); its id is kept
    ''' in strMaxFileID.
    ''' </summary>
    Private Shared Function InsertFile(ByVal iIndex As Integer) As Boolean
        Try
            Dim dr As DataRow = dsFile.Tables("CONTAINER").Rows(iIndex)
            Dim data() As Byte = GetBytesFromFile(CStr(dr("SFILEPATH")))
            If data Is Nothing Then Return False
            strMaxFileID = GETMAXNO("CONTAINER", "FL", 10)
            strMaxFileName = CStr(dr("FILENAME"))
            Dim strFolder As String = Path.GetFileName(strDestPath)
            objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILEDESC, VERSIONNOTE, OWNERID, FILECREATEDDATE, FILEMODIFIEDDATE, FILEACCESSEDDATE, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, SECURITYID, PROFID) " &
                                     "SELECT @FILEID, @FILENAME, FOLDERID, @FILEDESC, @VERSIONNOTE, @OWNERID, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, @FILESIZE, 1, @DOCUMENT, 0, SECURITYID, @PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID=@FOLDERID",
                                     New ArrayList From {"FILEID", "FILENAME", "FILEDESC", "VERSIONNOTE", "OWNERID", "FILESIZE", "DOCUMENT", "FOLDERID", "PROFID"},
                                     New ArrayList From {strMaxFileID, strMaxFileName, If(dr.Table.Columns.Contains("FILEDESC"), dr("FILEDESC"), DBNull.Value), If(dr.Table.Columns.Contains("VERSIONNOTE"), dr("VERSIONNOTE") & "", ""), strUserId, data.Length, data, strFolder, If(dr.Table.Columns.Contains("PROFID"), dr("PROFID"), DBNull.Value)})
            ' The index values the import kept for this file (FillProperty: FILEPROPERTIES by SFILEPATH).
            If dsFile.Tables.Contains("FILEPROPERTIES") Then save_propval_column(strMaxFileID, New DataView(dsFile.Tables("FILEPROPERTIES"), "SFILEPATH='" & CStr(dr("SFILEPATH")).Replace("'", "''") & "'", "", DataViewRowState.CurrentRows).ToTable())
            AddEvent(strMaxFileID, AuditEvent.Import, "", AuditAccess.Access)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when another program has a local file open (it cannot be opened alone).</summary>
    Public Shared Function IsFileOpen(ByVal strFile As String) As Boolean
        If Not File.Exists(strFile) Then Return False
        Try
            Using fs As New FileStream(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return False
        Catch ex As IOException
            Return True
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
    End Function

    ''' <summary>After a move from outside, or an import asked to delete its sources (blnImportDelete), the local source of the row iIndex is deleted (kept in arrNotDeleted when it cannot be).</summary>
    Private Shared Sub DELETE_UPLOADFILE(ByVal iIndex As Integer)
        If blnImport AndAlso blnImportDelete Then DeleteFile(CStr(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH"))) : Exit Sub
        If Not blnOuttoIn OrElse strCutorCopy.ToUpper(Cl_En) <> "CUT" Then Exit Sub
        DeleteFile(CStr(dsFile.Tables("CONTAINER").Rows(iIndex)("SFILEPATH")))
    End Sub

    ''' <summary>Deletes a local file; one that cannot be is kept in arrNotDeleted.</summary>
    Private Shared Sub DeleteFile(ByVal strFile As String)
        Try
            If File.Exists(strFile) Then
                File.SetAttributes(strFile, FileAttributes.Normal)
                File.Delete(strFile)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Not arrNotDeleted.Contains(strFile) Then arrNotDeleted.Add(strFile)
        End Try
    End Sub

    ''' <summary>After a move of local folders into the vault, the emptied source folders are removed.</summary>
    Private Shared Sub DeleteFolderFromSouce()
        If copyStr Is Nothing Then Exit Sub
        For Each strSource As String In copyStr
            If strSource Is Nothing OrElse Not Directory.Exists(strSource) Then Continue For
            If Directory.GetFiles(strSource, "*", SearchOption.AllDirectories).Length = 0 Then
                DVCommon.ModMain.DeleteFolder(strSource)
            ElseIf Not arrNotDeleted.Contains(strSource) Then
                arrNotDeleted.Add(strSource)
            End If
        Next
    End Sub

    ''' <summary>True when a path is a drive's root ("C:\"), which cannot be pasted as a folder.</summary>
    Private Shared Function IsDrive1(ByVal strPath As String) As Boolean
        Return Path.GetPathRoot(strPath) = strPath OrElse Path.GetPathRoot(strPath) = strPath & "\"
    End Function

    ''' <summary>The computer's drives (rmDrives): an export may not name a drive's root as its target folder.</summary>
    Private Shared Sub CheckDrives()
        rmDrives = Directory.GetLogicalDrives()
    End Sub

    ''' <summary>The tree's local-computer node is read again after local files moved.</summary>
    Private Shared Sub RefreshLocalComputer(ByVal node As TreeListNode)
        If node IsNot Nothing Then objMain.RefreshTree(node)
    End Sub

    ''' <summary>Lists the files an export left out (kept in dtUnExported by the export).</summary>
    Private Shared Sub ShowUnExportedFileList()
        If dtUnExported Is Nothing OrElse dtUnExported.Rows.Count = 0 Then Exit Sub
        Using frm As New frmErrorFileList(dtUnExported, True)
            frm.ShowDialog(objMain)
        End Using
    End Sub

    ''' <summary>
    ''' Starts the list of the files and folders an import, paste or move could not take
    ''' (dsNotDoneFileFolders: NAME and DESCRIPTION, the reason), shown when the run ends.
    ''' </summary>
    Private Shared Sub NotDoneFileFolderTable()
        frmWatchFolderFiling.NotDoneFileFolderTable(dsNotDoneFileFolders)
    End Sub
End Class
