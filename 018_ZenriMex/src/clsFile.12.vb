Imports System.IO
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' More of clsFile: the rows a copy inside the vault adds to the paste table (a document, or a
''' folder with all it holds; each document taken out to a temporary copy that the paste then adds
''' as a new one), the mail that tells the user what an export took out, what an undo of a check-out
''' of folders also touches, opening a folder of the grid, and closing a moved folder's tab.
''' </summary>
Partial Public Class clsFile

    ''' <summary>A clsFile for the import (Import uses the shared paste table and flags).</summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The watch folder, scanner and PDF editor windows make theirs with two arguments, each
    ''' passed as Nothing; Import works on the shared paste table and flags only.
    ''' </summary>
    Public Sub New(ByVal objOwner As Object, ByVal objProgress As Object)
    End Sub

    ''' <summary>Where the documents of a copy inside the vault are taken out to, one folder per paste.</summary>
    Private Shared strCopyFolder As String

    Private Shared Function CopyFolder() As String
        If String.IsNullOrEmpty(strCopyFolder) OrElse Not Directory.Exists(strCopyFolder) Then
            strCopyFolder = Path.Combine(Path.GetTempPath(), "Melranex", "Copy", Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(strCopyFolder)
        End If
        Return strCopyFolder
    End Function

    ''' <summary>
    ''' Adds a document of the vault (strFileID, at strIdPath) to the paste table (dsFile CONTAINER)
    ''' as one to be added to the destination: taken out to a temporary copy (SFILEPATH), with its
    ''' description, notes and profile. strParentPath and strParentIdPath say where below the
    ''' destination it goes ("\File": into the destination itself; else the name path of the copied
    ''' folder it is in). Copied into its own folder (blnSameFolder) it is named "Copy of ...".
    ''' </summary>
    Private Shared Sub FillContainer(ByVal strFileID As String, ByVal strIdPath As String, ByVal strParentPath As String, ByVal strParentIdPath As String, ByVal blnSameFolder As Boolean)
        Dim dt As DataTable = DbTable("SELECT FILENAME, FILEDESC, NOTES, VERSIONNOTE, SECTIONID, PROFID, FLAGID, FILESIZE FROM CONTAINER WHERE FILEID=@P0 AND FILEDELETEFLAG='N'", strFileID)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim drSrc As DataRow = dt.Rows(0)
        Dim strName As String = CStr(drSrc("FILENAME"))
        If blnSameFolder Then strName = My.Resources.clsFile_CopyOf & " " & strName
        Dim strDir As String = Path.Combine(CopyFolder(), strFileID.Trim)
        Directory.CreateDirectory(strDir)
        Dim strLocal As String = Path.Combine(strDir, strName)
        If Not DownloadFile(strLocal, strFileID.Trim, False, False, Nothing, False, False) OrElse Not File.Exists(strLocal) Then
            arrNotDeleted.Add(strName)
            Exit Sub
        End If
        Dim dr As DataRow = dsFile.Tables("CONTAINER").NewRow
        dr("FILEID") = ""
        dr("FILENAME") = strName
        dr("FILESIZE") = New FileInfo(strLocal).Length
        dr("FOLDERID") = Path.GetFileName(CStr(strFolderHeaderIDPath))
        For Each strCol As String In New String() {"FILEDESC", "NOTES", "VERSIONNOTE", "SECTIONID", "PROFID", "FLAGID"}
            If dr.Table.Columns.Contains(strCol) Then dr(strCol) = drSrc(strCol)
        Next
        If strParentPath = "\File" Then
            dr("PARENTFOLDERPATH") = "\File"
            dr("PARENTFOLDERIDPATH") = "\File"
            dr("FILEFOLDER") = "DF"
        Else
            dr("PARENTFOLDERPATH") = strParentPath
            dr("PARENTFOLDERIDPATH") = strParentIdPath
            dr("FILEFOLDER") = "FF"
        End If
        dr("SFILEPATH") = strLocal
        dr("DESTINATIONFILEPATH") = CStr(strFolderHeaderIDPath)
        dsFile.Tables("CONTAINER").Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Adds a folder of the vault with everything below it to the paste table: a row for the folder
    ''' (dsFile FOLDERSTRUCTURE, named strNamePath below the destination), its documents (through
    ''' FillContainer) and its subfolders in turn; an empty folder is still made. Only what the
    ''' user may list is taken.
    ''' </summary>
    Private Shared Sub GetFolderFile(ByVal strFolderID As String, ByVal strSourcePath As String, ByVal strNamePath As String, ByVal strIdPath As String)
        strFolderID = Path.GetFileName(strFolderID.Trim)
        Dim dtFolder As DataTable = DbTable("SELECT FOLDERNAME, FOLDERDESC, SECTIONID, PROFID, FLAGID, NOTES FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0 AND FOLDERDELETEFLAG='N'", strFolderID)
        If dtFolder.Rows.Count = 0 Then Exit Sub
        Dim drFolder As DataRow = dsFile.Tables("FOLDERSTRUCTURE").NewRow
        drFolder("FOLDERID") = strFolderID
        drFolder("FOLDERNAME") = dtFolder.Rows(0)("FOLDERNAME")
        For Each strCol As String In New String() {"FOLDERDESC", "SECTIONID", "PROFID", "FLAGID", "NOTES"}
            If drFolder.Table.Columns.Contains(strCol) Then drFolder(strCol) = dtFolder.Rows(0)(strCol)
        Next
        drFolder("FOLDERHEADER") = Path.GetFileName(CStr(strFolderHeaderIDPath))
        drFolder("PARENTFOLDERPATH") = strNamePath
        drFolder("SFOLDERPATH") = strSourcePath
        drFolder("DESTINATIONFOLDERPATH") = CStr(strFolderHeaderIDPath)
        drFolder("FILEFOLDER") = "FD"
        dsFile.Tables("FOLDERSTRUCTURE").Rows.Add(drFolder)

        Dim intFiles As Integer = 0
        For Each dr As DataRow In DbTable("SELECT FILEID, SECURITYID, OWNERID FROM CONTAINER WHERE FOLDERID=@P0 AND FILEDELETEFLAG='N' ORDER BY FILENAME", strFolderID).Rows
            Dim strFile As String = CStr(dr("FILEID")).Trim
            If Not FileFolderRight(CStr(dr("SECURITYID") & ""), CStr(dr("OWNERID") & "").Trim, RIGHT.LIST, strFile) Then Continue For
            FillContainer(strFile, strSourcePath & "\" & strFile, strNamePath, strIdPath, False)
            intFiles += 1
        Next
        Dim dtSub As DataTable = DbTable("SELECT FOLDERID, FOLDERNAME, SECURITYID, OWNERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER=@P0 AND FOLDERDELETEFLAG='N' ORDER BY FOLDERNAME", strFolderID)
        For Each dr As DataRow In dtSub.Rows
            Dim strSub As String = CStr(dr("FOLDERID")).Trim
            If Not FileFolderRight(CStr(dr("SECURITYID") & ""), CStr(dr("OWNERID") & "").Trim, RIGHT.LIST, strSub) Then Continue For
            GetFolderFile(strSub, strSourcePath & "\" & strSub, strNamePath & "\" & CStr(dr("FOLDERNAME")), strIdPath & "\" & strSub)
        Next
        If intFiles = 0 AndAlso dtSub.Rows.Count = 0 Then
            ' An empty folder: a row that makes the folder only.
            Dim drEmpty As DataRow = dsFile.Tables("CONTAINER").NewRow
            drEmpty("FILEID") = ""
            drEmpty("FILENAME") = dtFolder.Rows(0)("FOLDERNAME")
            drEmpty("FILESIZE") = 0
            drEmpty("FOLDERID") = Path.GetFileName(CStr(strFolderHeaderIDPath))
            drEmpty("PARENTFOLDERPATH") = strNamePath
            drEmpty("PARENTFOLDERIDPATH") = strIdPath
            drEmpty("SFILEPATH") = ""
            drEmpty("DESTINATIONFILEPATH") = CStr(strFolderHeaderIDPath)
            drEmpty("FILEFOLDER") = "EF"
            dsFile.Tables("CONTAINER").Rows.Add(drEmpty)
        End If
    End Sub

    ''' <summary>
    ''' After an export, a user who takes general e-mail alerts (USERMASTER.GENERALEMAILALERT) gets a
    ''' mail saying how many documents were exported and which, when the server sends alerts.
    ''' </summary>
    Private Shared Sub SendExportEmail(ByVal intCount As Integer, ByVal arrIds As Object)
        Try
            If intCount <= 0 OrElse Not SMTPSettings.EnableEmailAlerts Then Exit Sub
            Dim dt As DataTable = DbTable("SELECT EMAIL, GENERALEMAILALERT FROM USERMASTER WHERE USERID=@P0", strUserId)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("EMAIL")) OrElse CStr(dt.Rows(0)("EMAIL")).Trim = "" OrElse Not CBool(dt.Rows(0)("GENERALEMAILALERT")) Then Exit Sub
            Dim lstNames As New List(Of String)
            If TypeOf arrIds Is IEnumerable AndAlso Not TypeOf arrIds Is String Then
                For Each objId As Object In CType(arrIds, IEnumerable)
                    Dim strId As String = Path.GetFileName(CStr(If(TypeOf objId Is String(), CType(objId, String())(0), objId) & "")).Trim
                    If strId.Length > 10 Then strId = strId.Substring(0, 10)
                    Dim objName As Object = DbScalarOrNothing("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId)
                    If objName Is Nothing Then objName = DbScalarOrNothing("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", strId)
                    If objName IsNot Nothing Then lstNames.Add(CStr(objName))
                Next
            ElseIf arrIds IsNot Nothing Then
                lstNames.Add(CStr(arrIds))
            End If
            Dim strBody As String = String.Format(My.Resources.clsFile_ExportMailBody, intCount, strUserFullName, Now) & vbCrLf & vbCrLf & String.Join(vbCrLf, lstNames)
            Dim strError As String = DVSendEmail.clsSendEmail.SendEmail(CStr(dt.Rows(0)("EMAIL")).Trim, "", "", SMTPSettings.SenderEmail, strDVTitleClient & " - " & My.Resources.clsFile_ExportMailSubject, strBody, Nothing,
                                                                         SMTPSettings.SMTPHost, SMTPSettings.PortNo, SMTPSettings.UserName, SMTPSettings.Pwd, SMTPSettings.EnabledSSL, SMTPSettings.SenderName)
            If strError <> "" Then WriteLog("SendExportEmail: " & strError)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For an undo of check-outs of the grid's selection: a selected row inside a selected folder is
    ''' handled through that folder and leaves the list; the names of what else is checked out
    ''' below the selected folders are kept (arrdepend_files_Names) to be told to the user.
    ''' </summary>
    Private Shared Sub GetDepend_Files_Folders(ByVal arrList As ArrayList)
        If arrdepend_files_Names Is Nothing Then arrdepend_files_Names = New ArrayList
        Dim lstFolders As New List(Of String)
        For Each objRow As Object In arrList
            Dim strId As String = CStr(objMain.gvActiveView.GetRowCellValue(CInt(objRow), "ID") & "")
            If strId.StartsWith("FD") Then lstFolders.Add(CStr(objMain.gvActiveView.GetRowCellValue(CInt(objRow), "PATH") & ""))
        Next
        If lstFolders.Count = 0 Then Exit Sub
        For i As Integer = arrList.Count - 1 To 0 Step -1
            Dim strPath As String = CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrList(i)), "PATH") & "")
            If lstFolders.Exists(Function(f) strPath.StartsWith(f & "\", StringComparison.OrdinalIgnoreCase)) Then arrList.RemoveAt(i)
        Next
        For Each strFolder As String In lstFolders
            Dim strId As String = Path.GetFileName(strFolder)
            For Each dr As DataRow In DbTable("SELECT FILENAME FROM CONTAINER WHERE FOLDERID=@P0 AND CHECKOUTFLG=1 AND FILEDELETEFLAG='N'", strId).Rows
                If Not arrdepend_files_Names.Contains(dr("FILENAME")) Then arrdepend_files_Names.Add(dr("FILENAME"))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Opens a folder of the grid (its id path) in the tree below the node shown: the node's child
    ''' of that path gets the focus, which shows it in the grid; a folder not below the node (a
    ''' search's result) is found from the vault's root.
    ''' </summary>
    Private Shared Sub FolderOpenByPath(ByVal node As TreeListNode, ByVal strPath As String)
        If String.IsNullOrEmpty(strPath) Then Exit Sub
        If node IsNot Nothing Then
            objMain.trvExplorer.BeginUpdate()
            Try
                If CStr(node.Tag) = "DV" OrElse CStr(node.Tag) = "DR" OrElse CStr(node.Tag).StartsWith("FD") Then
                    If node.Nodes.Count = 1 AndAlso node.Nodes(0).Tag IsNot Nothing AndAlso CStr(node.Nodes(0).Tag) = "<...>" Then objMain.RefreshTree(node)
                End If
                node.Expanded = True
            Finally
                objMain.trvExplorer.EndUpdate()
            End Try
            For Each child As TreeListNode In node.Nodes
                If String.Equals(CStr(child("PATH")), strPath, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(Path.GetFileName(CStr(child("PATH"))), Path.GetFileName(strPath), StringComparison.OrdinalIgnoreCase) Then
                    objMain.trvExplorer.SetFocusedNode(child)
                    Exit Sub
                End If
            Next
        End If
        objMain.SetTreeSearchNode(objMain.Getnode("DV"), strPath)
    End Sub

    ''' <summary>Closes the main window's tabs that show a folder (by id) that moved.</summary>
    Private Shared Sub CloseTab(ByVal strFolderId As String)
        For Each page As DevExpress.XtraTab.XtraTabPage In New ArrayList(objMain.tcmain.TabPages)
            If page.Tag IsNot Nothing AndAlso String.Equals(Path.GetFileName(CStr(page.Tag)), strFolderId.Trim, StringComparison.OrdinalIgnoreCase) Then
                objMain.CloseTab(page)
            End If
        Next
    End Sub

End Class
