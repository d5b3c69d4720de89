' Opens the vault items chosen from the main grid, from a passed ID list or from a single viewer
' add-in ID, and handles each one by its ID prefix. An FL item goes through a path lookup, a
' rights check and a checkout check. It is then downloaded into the download folder and shown in
' the built-in viewer window or handed to the other FileOpen overload. WF items are downloaded and
' started by the shell, and any other ID is opened as a folder in the explorer tree. Files opened
' from the download folder are recorded through AddEvent, a CONTAINER access-date update and
' UpdateRecentAccessed, all keyed by the file name of strFinalFilepath. Viewer windows are kept in
' hstfrmPdfviewer, so opening the same item again brings its existing window forward.
Imports DevExpress.Utils.Html.Internal
Imports System.ComponentModel
Imports System.IO
Imports System.Security.AccessControl
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports MelranexBL.MelranexUserSettings
Imports DVCommon
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Runtime.Remoting.Messaging

Partial Public Class clsFile
    ''' <summary>
    ''' ViewAddins is ByRef because an add-in caller gets "INUSE" appended when the downloaded copy
    ''' cannot be replaced. Each arrfileids entry is read as text of the form "id&gt;...".
    ''' blnLatestVersion is only passed on to DownloadFile. False is returned only when a rights
    ''' check fails or an exception is caught. Any other exit, including a loop stopped by a failed
    ''' download, returns True.
    ''' </summary>
    Public Shared Function FileOpen(Optional ByVal blnOpenwith As Boolean = False, Optional ByRef ViewAddins As String = "", Optional arrfileids As Array = Nothing, Optional blnversion As Boolean = False, Optional ByVal blnLatestVersion As Boolean = False) As Boolean
        ' aryFileIDs holds grid row handles when the grid selection is used, and the passed
        ' entries otherwise.
        Dim aryFileIDs As Array, strFileID As String
        Dim strFinalFilepath As String
        Dim arrPathParts As String()
        Dim strSubFolder As String
        Dim strFileName As String
        Dim strCVersionno As String
        ' These are filled only from grid rows, so items passed in through arrfileids or
        ' ViewAddins are checked for rights with both values Nothing.
        Dim strSEID As String = Nothing
        Dim strOwnerid As String = Nothing
        Dim blnpdflockonClientview As Boolean
        Dim blnpdflockonupload As Boolean
        Try
            ' ViewAddins takes priority over arrfileids, and the grid selection is used only when
            ' neither is given.
            If ViewAddins <> "" Then
                strFileID = ViewAddins
                ' A one-element array makes the loop run exactly once. Its value is never read,
                ' because with ViewAddins set the later row lookups use the focused row instead.
                aryFileIDs = New Integer(0) {}
            ElseIf arrfileids Is Nothing Then
                aryFileIDs = objMain.gvActiveView.GetSelectedRows()
            Else
                aryFileIDs = arrfileids
            End If
            ' Both lock settings are read once before the loop. They decide whether a preview-only
            ' user may open the file, and whether the built-in viewer is used instead of an
            ' outside program.
            blnpdflockonClientview = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Lockpdffilessaved, Nothing))
            blnpdflockonupload = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Lockpdfonupload, Nothing))
            For k As Short = 0 To aryFileIDs.Length - 1
                If ViewAddins <> "" Then
                    strFileID = ViewAddins
                ElseIf arrfileids Is Nothing Then
                    ' A row with a non-empty LINKTO stands for another item, so that target's ID
                    ' is opened instead of the row's own ID.
                    If objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("LINKTO")).ToString().Length > 0 Then
                        strFileID = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("LINKTO")).ToString()
                    Else
                        strFileID = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("ID")).ToString()
                    End If

                    If objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("SEID")) IsNot Nothing Then
                        strSEID = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("SEID")).ToString()
                        strOwnerid = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("OWNERID")).ToString()
                    Else
                        strSEID = Nothing
                    End If
                Else
                    ' Only the part before the first ">" is used as the ID, so "FL0000012>x" gives
                    ' "FL0000012". With blnversion set, that same first part is also kept as the
                    ' version text used further down when strFinalFilepath is built.
                    Dim strvalues As String() = aryFileIDs(k).ToString().Split(">")
                    strFileID = strvalues(0)
                    If blnversion Then
                        strCVersionno = strvalues(0)
                    End If
                End If

                'Backtracking the file location.
                If Mid(strFileID, 1, 2) = "FL" Then
                    ' GetPath's result is split at ">" into a stored path (part 0) and a file name
                    ' (part 1). Only the first ten characters of the ID are passed, so an ID
                    ' shorter than ten characters throws here and ends in the catch block.
                    arrPathParts = GetPath(strFileID.Substring(0, 10), "N").Split(">")
                    arrPathParts(1) = RemovePeriodFromFolderName(arrPathParts(1))
                    strFileName = arrPathParts(1).ToString()
                    ' The download name keeps only the last folder of part 0. Part 0
                    ' "Vault\Clients\FL0000012" with part 1 "report.pdf" gives strSubFolder
                    ' "Clients" and strFileName "Clients\report.pdf".
                    strSubFolder = Path.GetDirectoryName(arrPathParts(0))
                    If strSubFolder.Contains("\") Then strSubFolder = Path.GetFileName(strSubFolder)
                    strFileName = strSubFolder & "\" & Path.GetFileName(arrPathParts(1))

                    If IsFileFolderExist(strFileID.Substring(0)) Then
                        ' Full READ right always passes. PREVIEW alone passes only for a
                        ' built-in-viewer format that is not being opened with Open With. The
                        ' checks below then also require READ unless the lock setting for that
                        ' type (PDF or non-PDF) is on.
                        If FileFolderRight(strSEID, strOwnerid, RIGHT.READ, strFileID, Nothing) OrElse (FileFolderRight(strSEID, strOwnerid, RIGHT.PREVIEW, strFileID, Nothing) AndAlso Not blnOpenwith AndAlso CanOpenbyGDPictureViewer(Path.GetExtension(arrPathParts(1).ToString()).ToUpper(Cl_En))) Then
                            'To check whether the file is of open - able format or not.
                            If CanOpenbyGDPictureViewer(Path.GetExtension(arrPathParts(1).ToString()).ToUpper(Cl_En)) Then
                                ' For a preview-only user, this makes a viewable file open only
                                ' when its lock setting will later send it to the built-in viewer.
                                If Path.GetExtension(arrPathParts(1).ToString()).ToUpper(Cl_En).EndsWith(".PDF") Then
                                    If Not blnpdflockonClientview Then
                                        If Not FileFolderRight(strSEID, strOwnerid, RIGHT.READ, strFileID, Nothing) Then
                                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning) '"You have rights only for viewing file.", "Document Vault"
                                            Return False
                                        End If
                                    End If
                                ElseIf Not blnpdflockonupload Then
                                    If Not FileFolderRight(strSEID, strOwnerid, RIGHT.READ, strFileID, Nothing) Then
                                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning) '"You have rights only for viewing file.", "Document Vault"
                                        Return False
                                    End If
                                End If
                            End If

                            ' Plain And evaluates both checkout calls even when the first is
                            ' False.
                            If IsCheckOut(strFileID) And IsCheckoutByMe(strFileID) Then
                                ' An add-in open skips an item checked out by the current user,
                                ' with no message and no audit entry.
                                If ViewAddins <> "" Then Continue For
                                ' Doubling single quotes keeps an ID that contains ' inside the
                                ' SQL string literal. The same is done in every query below.
                                If objDB.cmdExecuteScalar("SELECT COUNT(FILEID) FROM CHECKOUTFILELIST WHERE FILEID='" & strFileID.Replace("'", "''") & "'", False) > 0 Then
                                    ' A checked-out PDF goes to EditInMelranex when the
                                    ' lockpdfonFileOpen setting is on and checkout is not to the
                                    ' server location. Any other checked-out file in
                                    ' CHECKOUTFILELIST is fetched into the user's checkout folder.
                                    If arrPathParts(1).ToUpper(Cl_En).EndsWith(".PDF") AndAlso CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.lockpdfonFileOpen, Nothing)) = True And objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.FileCheckoutMode, Nothing) <> UserSettings.FileCheckoutMode.CheckoutToServerLocation Then

                                        EditInMelranex(strFileID, Path.GetFileName(arrPathParts(1)), strSEID, strOwnerid, objMain.trvExplorer.FocusedNode("PATH").ToString)
                                        Continue For
                                    Else
                                        Dim strcheckoutpath = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Checkoutpath, Nothing))
                                        AddCheckOutXML(strFileID.Substring(0), strcheckoutpath & RemovePeriodFromFolderName(strFileName))

                                        ' A failed download stops the whole loop, not just this
                                        ' item, and the method still returns True.
                                        If Not DownloadFile(strFileName, Path.GetFileNameWithoutExtension(arrPathParts(0)), True, False, Nothing, False, True) Then
                                            WriteLog("FileOpen: DownloadFile failed for file ID: " & strFileID)
                                            Exit For
                                        End If
                                        ' This calls the five-argument overload, which is passed
                                        ' the local copy in the checkout folder rather than the
                                        ' vault path.
                                        FileOpen(strcheckoutpath & strFileName, blnOpenwith, False, arrPathParts(0), False)
                                        Continue For
                                    End If
                                Else
                                    ' Items not listed in CHECKOUTFILELIST are reopened from the
                                    ' path CheckedOutFilePath reports, with no new download.
                                    Dim strcheckoutpath = CheckedOutFilePath(strFileID)
                                    AddCheckOutXML(strFileID.Substring(0), strcheckoutpath)
                                    FileOpen(strcheckoutpath, blnOpenwith, False, arrPathParts(0), False)
                                    Continue For
                                End If


                            End If

                            'Check for viewer addins
                            If ViewAddins <> "" Then
                                ' strFinalFilepath is only used through its file name without
                                ' extension, which becomes the ID for auditing and the
                                ' viewer-window key. Part 0 "Vault\FL0000012" with part 1 "a.pdf"
                                ' gives "Vault\FL0000012.pdf", so the key is "FL0000012".
                                strFinalFilepath = arrPathParts(0) & Path.GetExtension(arrPathParts(1))
                            Else
                                If arrfileids Is Nothing Then
                                    If objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("LINKTO")).ToString().Length > 0 Then
                                        Dim strfileName1 As String
                                        strfileName1 = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("NAME")).ToString()
                                        ' Drops the last extension and keeps any dot part left
                                        ' before it. NAME "a.v2.pdf" gives ".v2" and NAME "a.pdf"
                                        ' or "a" gives "", which is then appended to the stored path.
                                        If InStr(strfileName1, ".") Then strfileName1 = strfileName1.Substring(0, strfileName1.LastIndexOf("."))
                                        If InStr(strfileName1, ".") Then
                                            strfileName1 = strfileName1.Substring(strfileName1.LastIndexOf("."))
                                        Else
                                            strfileName1 = ""
                                        End If
                                        strFinalFilepath = arrPathParts(0).ToString() & strfileName1
                                    ElseIf InStr(objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("NAME")).ToString(), ".") Then
                                        ' A NAME with a dot adds its last extension to the row's
                                        ' PATH. PATH "X\FL01" with NAME "a.pdf" gives
                                        ' "X\FL01.pdf".
                                        strFinalFilepath = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("PATH")).ToString() & objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("NAME")).ToString().Substring(objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("NAME")).ToString().LastIndexOf("."))
                                    Else
                                        strFinalFilepath = objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("PATH")).ToString()
                                    End If
                                Else

                                    ' Passed-in IDs use the stored path plus the file's extension.
                                    ' A versioned open keeps the folder of part 0 and replaces the
                                    ' file name with the version text.
                                    Dim strFileexten As String = Path.GetExtension(arrPathParts(1))
                                    If blnversion = False Then
                                        strFinalFilepath = arrPathParts(0).ToString & strFileexten
                                    Else
                                        strFinalFilepath = Path.GetDirectoryName(arrPathParts(0).ToString) & "\" & strCVersionno.Trim & strFileexten
                                    End If


                                End If
                            End If


                            'This is to delete existing file
                            If File.Exists(strDownloadPath.ToString() & "\" & strFileName) Then
                                ' The attribute is reset first because File.Delete throws on a
                                ' read-only file, and the add-in branch below may have left the
                                ' copy read-only.
                                File.SetAttributes(strDownloadPath.ToString() & "\" & strFileName, FileAttributes.Normal)
                                Try
                                    File.Delete(strDownloadPath.ToString() & "\" & strFileName)
                                    Application.DoEvents()
                                Catch ex As Exception
                                    ' In a normal open, the message is shown and the code falls
                                    ' through to the download anyway. An add-in open instead marks
                                    ' the copy read-only, flags ViewAddins and returns at once.
                                    If ViewAddins = "" Then
                                        XtraMessageBox.Show(Message("A138"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning) '"This file is in use. Please close it before opening again", "Document Vault"
                                    Else
                                        File.SetAttributes(strDownloadPath.ToString() & "\" & strFileName, FileAttributes.ReadOnly)
                                        ViewAddins = ViewAddins & "INUSE"
                                        Return True
                                    End If
                                End Try
                            End If

                            ' Over-long targets are skipped with a message, and the loop goes on
                            ' to the next item.
                            If (strDownloadPath.ToString() & "\" & strFileName).Length > 255 Then
                                XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error) ' "The specified final file path exceeds the maximum limits.Please try viewing the file in zip format.", "Document Vault")
                                Continue For
                            End If

                            Dim strm As New MemoryStream
                            ' The built-in viewer windows below are given strm, so a normal open
                            ' downloads into it, and onto disk for a program to open it. Open With
                            ' passes no stream, so strm stays empty.
                            If Not blnOpenwith Then
                                ' A download failure here also stops all remaining items without a
                                ' message from this method.
                                If Not DownloadFile(strFileName, Path.GetFileNameWithoutExtension(arrPathParts(0)), False, False, strm, True, blnLatestVersion) Then
                                    Exit For
                                End If
                            Else
                                'Properly disposing the streammed object.
                                If Not DownloadFile(strFileName, Path.GetFileNameWithoutExtension(arrPathParts(0)), False, False, Nothing, True, blnLatestVersion) Then
                                    Exit For
                                End If
                            End If

                            ' Add-in opens only record the access, and the calling add-in is left
                            ' to show the downloaded file.
                            If ViewAddins <> "" Then
                                AddEvent(Path.GetFileNameWithoutExtension(strFinalFilepath), AuditEvent.Viewed, "", AuditAccess.Access, 2)
                                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE =GETDATE() WHERE FILEID ='" & Path.GetFileNameWithoutExtension(strFinalFilepath).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                UpdateRecentAccessed(Path.GetFileNameWithoutExtension(strFinalFilepath))
                                Continue For
                            End If

                            'Fix to Open PDF file inbuilt pdfviewer.
                            If CanOpenbyGDPictureViewer(Path.GetExtension(strDownloadPath.ToString() & "\" & arrPathParts(1).ToString()).ToUpper(Cl_En)) And Not (blnOpenwith = True) And ((blnpdflockonClientview And Path.GetExtension(arrPathParts(1)).ToUpper(Cl_En) = ".PDF")) Then
                                AddEvent(Path.GetFileNameWithoutExtension(strFinalFilepath), AuditEvent.Viewed, "", AuditAccess.Access, 2)
                                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE =GETDATE() WHERE FILEID ='" & Path.GetFileNameWithoutExtension(strFinalFilepath).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                UpdateRecentAccessed(Path.GetFileNameWithoutExtension(strFinalFilepath))
                                ' hstfrmPdfviewer is keyed by the item's ID, so a second open
                                ' activates the existing window instead of downloading into a new
                                ' one.
                                If Not hstfrmPdfviewer.Contains(Path.GetFileNameWithoutExtension(strFinalFilepath)) Then
                                    Dim blnShowAnnotation As Boolean
                                    ' Annotations are hidden when the stored path itself starts
                                    ' with "FL".
                                    If arrPathParts(0).StartsWith("FL") Then
                                        blnShowAnnotation = False
                                    Else
                                        blnShowAnnotation = True
                                    End If
                                    ' The fourth constructor argument is True only for items
                                    ' passed in through arrfileids.
                                    If arrfileids Is Nothing Then
                                        frmobjpdfviewer = New FrmPDFViewer_new(strFileName, Path.GetFileName(arrPathParts(0)), strm, False, blnShowAnnotation)
                                    Else
                                        frmobjpdfviewer = New FrmPDFViewer_new(strFileName, Path.GetFileName(arrPathParts(0)), strm, True, blnShowAnnotation)
                                    End If
                                    hstfrmPdfviewer.Add(Path.GetFileNameWithoutExtension(strFinalFilepath), frmobjpdfviewer)
                                    frmobjpdfviewer.Show()
                                Else
                                    hstfrmPdfviewer(Path.GetFileNameWithoutExtension(strFinalFilepath)).Activate()
                                End If

                            ElseIf CanOpenbyGDPictureViewer(Path.GetExtension(strDownloadPath.ToString() & "\" & arrPathParts(1).ToString()).ToUpper(Cl_En)) And Not (blnOpenwith = True) And ((blnpdflockonupload And Path.GetExtension(arrPathParts(1)).ToUpper(Cl_En) <> ".PDF")) Then
                                AddEvent(Path.GetFileNameWithoutExtension(strFinalFilepath), AuditEvent.Viewed, "", AuditAccess.Access, 2)
                                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE =GETDATE() WHERE FILEID ='" & Path.GetFileNameWithoutExtension(strFinalFilepath).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                UpdateRecentAccessed(Path.GetFileNameWithoutExtension(strFinalFilepath))
                                If Not hstfrmPdfviewer.Contains(Path.GetFileNameWithoutExtension(strFinalFilepath)) Then
                                    Dim blnShowAnnotation As Boolean
                                    If arrPathParts(0).StartsWith("FL") Then
                                        blnShowAnnotation = False
                                    Else
                                        blnShowAnnotation = True
                                    End If
                                    If arrfileids Is Nothing Then
                                        frmobjpdfviewer = New FrmPDFViewer_new(strFileName, Path.GetFileName(arrPathParts(0)), strm, False, blnShowAnnotation)
                                    Else
                                        frmobjpdfviewer = New FrmPDFViewer_new(strFileName, Path.GetFileName(arrPathParts(0)), strm, True, blnShowAnnotation)
                                    End If
                                    hstfrmPdfviewer.Add(Path.GetFileNameWithoutExtension(strFinalFilepath), frmobjpdfviewer)
                                    frmobjpdfviewer.Show()
                                Else
                                    hstfrmPdfviewer(Path.GetFileNameWithoutExtension(strFinalFilepath)).Activate()
                                End If
                            Else
                                ' Every other file is recorded in the view list and opened from
                                ' the download folder by the other overload. Its path is then kept
                                ' in HashOpenDocuments against the item ID.
                                AddViewFileXML(strDownloadPath.ToString() & "\" & RemovePeriodFromFolderName(strFileName), Path.GetFileNameWithoutExtension(strFinalFilepath))
                                FileOpen(strDownloadPath.ToString() & "\" & strFileName, blnOpenwith, True, "", True)
                                AddEvent(Path.GetFileNameWithoutExtension(strFinalFilepath), AuditEvent.Viewed, "", AuditAccess.Access, 2)
                                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE =GETDATE() WHERE FILEID ='" & Path.GetFileNameWithoutExtension(strFinalFilepath).Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                                UpdateRecentAccessed(Path.GetFileNameWithoutExtension(strFinalFilepath))
                                AddHashTableData(HashOpenDocuments, strDownloadPath.ToString() & "\" & strFileName, Path.GetFileNameWithoutExtension(strFinalFilepath))
                            End If
                        Else
                            ' A rights failure returns at once, so items after this one in the
                            ' selection are not opened.
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning) '"You have rights only for viewing file.", "Document Vault"
                            Return False
                        End If
                    Else
                        ' A missing source still returns True, and the items after it are not
                        ' processed.
                        XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning) '"This file plugin does not exist in the source folder.Hence, the file cannot be viewed.", "Document Vault"
                        Return True
                    End If
                ElseIf Mid(strFileID, 1, 2) = "WF" Then
                    ' The WF path is taken from the item's own row (the focused row for IDs passed
                    ' in). The file is downloaded under a WF subfolder and started by the shell with
                    ' no audit entry.
                    strFileName = "WF\" & objMain.gvActiveView.GetRowCellValue(If(arrfileids Is Nothing AndAlso ViewAddins = "", CInt(aryFileIDs(k)), objMain.gvActiveView.FocusedRowHandle), "PATH")
                    If File.Exists(strDownloadPath.ToString() & "\" & strFileName.ToString()) Then
                        File.SetAttributes(strDownloadPath.ToString() & "\" & strFileName.ToString(), FileAttributes.Normal)
                        Try
                            File.Delete(strDownloadPath.ToString() & "\" & strFileName.ToString())
                            Application.DoEvents()
                        Catch
                            If ViewAddins = "" Then
                                XtraMessageBox.Show(Message("A138"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning) '"This file is in use. Please close it before opening again", "Document Vault"
                            Else
                                File.SetAttributes(strDownloadPath.ToString() & "\" & strFileName.ToString(), FileAttributes.ReadOnly)
                                ViewAddins = ViewAddins & "INUSE"
                                Return True
                            End If
                        End Try
                    End If
                    ' Unlike the FL path, no rights check or audit entry is made for this
                    ' download.
                    If Not DownloadFile(strFileName, Path.GetFileNameWithoutExtension(strFileName), False, False, Nothing, False, False) Then
                        Exit For
                    End If
                    Process.Start(strDownloadPath.ToString() & "\" & strFileName.ToString())
                Else
                    ' Under an "MWCO" tree node, the row's LOCATION below the user's checkout path
                    ' is created if missing and opened in the shell.
                    If objMain.trvExplorer.FocusedNode.Tag = "MWCO" Then
                        Dim strcheckoutpath = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.Checkoutpath, Nothing))
                        If Not (Directory.Exists(strcheckoutpath & objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("LOCATION")).ToString())) Then
                            Directory.CreateDirectory((strcheckoutpath & objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("LOCATION")).ToString()))
                        End If
                        Process.Start(strcheckoutpath & objMain.gvActiveView.GetRowCellValue(aryFileIDs(k), objMain.gvActiveView.Columns("LOCATION")).ToString())
                    ElseIf strFileID = "" Then
                        objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FocusedNode.ParentNode
                        objMain.FillTabPage()
                    Else
                        ' Any other ID is treated as a folder: it is opened in the tree by its
                        ' PATH, and its access date is stamped in FOLDERSTRUCTURE.
                        Dim Nodes As DevExpress.XtraTreeList.Nodes.TreeListNode
                        Nodes = objMain.trvExplorer.FocusedNode
                        Dim ownerPath As String = CType(objMain.gvActiveView.GetRowCellValue(If(arrfileids Is Nothing AndAlso ViewAddins = "", CInt(aryFileIDs(k)), objMain.gvActiveView.FocusedRowHandle), objMain.gvActiveView.Columns("PATH")), String)
                        FolderOpenByPath(Nodes, ownerPath)
                        objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERACCESSEDDATE =GETDATE() WHERE FOLDERID ='" & strFileID.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    End If
                End If 'end of if mid
            Next k
            ' Reached after every item was handled or skipped, or after a failed download ended
            ' the loop.
            Return True
        Catch ex As Exception
            ' Any exception ends all remaining items, is logged, and makes the method return
            ' False.
            WriteLog(ex.ToString())
            XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information) '"Error in opening file.", "Document Vault"
            Return False
        End Try
    End Function

End Class 'end of clsFile
