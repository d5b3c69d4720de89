' Copies selected files and folders from the document store to a local folder the user picked,
' showing a progress window and an overwrite prompt along the way. ExportTo walks the selected
' items one by one: files are fetched with DownloadFile, and folders are rebuilt on disk from the
' rows of GETSUBFILEFOLDERLIST. Each item is checked for rights, path length and an existing
' target before it is written. Progress-bar changes are marshalled to objMain's thread through
' SetDeligate. Shared flags such as strDupMsg, blnCancelProg and blnFailExport carry the user's
' answers and the outcome between these steps and the rest of clsFile.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class clsFile


#Region "Export To New Version"
    ''' <summary>
    ''' Exports the focused tree node or the selected grid rows into objMain.folDlg.SelectedPath.
    ''' Items whose target path is too long are collected in objNoofExportDt, and the user is shown
    ''' that list at the end. Failed rights checks set blnmoreflag and failed downloads set
    ''' blnValidFailExists, and each of these produces its own warning after the loop. blnFailExport
    ''' is set on early exits, on a removable-drive target, on cancel inside a folder and on any
    ''' unhandled exception.
    ''' </summary>
    Public Shared Sub ExportTo()
        Dim idMultiple As Array
        Dim strSelectedPath As String = ""
        Dim i As Integer
        Dim blnmoreflag As Boolean = True
        Dim fileid As Array
        Dim dsList As New DataSet
        Dim objFileFolderList As Data.DataTable
        Dim objDr As Data.DataRow
        Dim objNoofExportDt As New DataTable
        Dim blnValidFailExists As Boolean = False
        Dim strPath As String
        Dim Seid As String
        Dim ownerid As String
        Try
            ' Runtimer is invoked with False here and with True in the Finally block, so the pair
            ' still runs when an Exit Sub or an exception leaves the method early.
            objMain.Invoke(objMain.Runtimer, False)
            SetThreadSkin()

            If idMultiple IsNot Nothing AndAlso strSelectedPath <> "" Then
                fileid = idMultiple
                objMain.folDlg.SelectedPath = strSelectedPath.ToString()
            Else
                ' A Nothing SelectedPath means there is no target to write to, so the method
                ' returns before any progress window is created.
                If objMain.folDlg.SelectedPath Is Nothing Then
                    Exit Sub
                Else
                    ' CheckDrives runs before rmDrives is scanned. If the chosen path equals one
                    ' of its entries, message A120 is shown and the export is marked failed.
                    CheckDrives()
                    For drv As Integer = 0 To rmDrives.Length - 1
                        If objMain.folDlg.SelectedPath = rmDrives(drv) Then
                            XtraMessageBox.Show(Message("A120"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            blnFailExport = True
                            Exit Sub
                        End If
                    Next
                    ' For a tree selection, fileid holds one string, the node's PATH. For a grid
                    ' selection, it holds row handles, which are later passed back into
                    ' GetRowCellValue for each item.
                    If blnClickOnGrid = False Then
                        fileid = New String() {CStr(objMain.trvExplorer.FocusedNode.Item("PATH"))}
                    Else
                        fileid = objMain.gvActiveView.GetSelectedRows()
                    End If
                End If
            End If
            If fileid Is Nothing Then
                blnFailExport = True
                Exit Sub
            End If
            ' Collects items skipped because the target path would be too long. The FILEFOLDER
            ' column records whether each one was a file (FL) or a folder (FD).
            objNoofExportDt.Columns.Add("FILEFOLDER")
            objNoofExportDt.Columns.Add("FILEFOLDERPATH")
            ' Progress updates go through objMain.Invoke so that SetDeligate runs on the thread
            ' that owns objMain. Mode 1 sets up the bar with the item count, mode 2 is sent before
            ' each item and mode 3 after it.
            Dim objshowExportProgressBar As New Display(AddressOf SetDeligate)
            ' Mode 1 sets the bar's maximum to the number of top-level items, not to the number of
            ' files inside selected folders.
            objMain.Invoke(objshowExportProgressBar, 1, fileid.Length)
            If blnShowProgresbar = True Then
                objMain.objExport.Owner = objMain
                objMain.objExport.Show()
            End If

            ' strDupMsg is cleared before the loop so the first existing target always raises the
            ' overwrite dialog.
            strDupMsg = ""
            blnCancelProg = False
            ' Holds one row per exported file or created folder when ShowExport is true.
            Dim objNoofExported As DataTable = New DataTable()
            objNoofExported.Columns.Add("FFID")
            objNoofExported.Columns.Add("FHEADERID")
            objNoofExported.Columns.Add("FNAME")
            objNoofExported.Columns.Add("FDESC")
            objNoofExported.Columns.Add("FNOTES")
            objNoofExported.Columns.Add("PATH")
            ' The FILENAMEWITHVER server setting, converted with CBool, chooses between plain file
            ' names and names with the id and version appended.
            Dim blnHasAppendCounter = CBool(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='FILENAMEWITHVER'", False))
            For idx As Int16 = 0 To fileid.Length - 1

                ' A cancel request is consumed by resetting the flag, then the loop stops. The
                ' summary messages and the export email still run afterwards.
                If blnCancelProg = True Then
                    blnCancelProg = False
                    Exit For
                End If


                Dim objIncrementProgress As New Display(AddressOf SetDeligate)
                objMain.Invoke(objIncrementProgress, 2, 0)
                ' Works out the item id in strPath, plus Seid and ownerid for the rights check,
                ' from whichever source fileid came from.
                If (strSelectedPath.ToString() <> "") Then
                    strPath = fileid(idx).ToString()
                ElseIf blnClickOnGrid = False Then
                    strPath = objMain.trvExplorer.FocusedNode.Item(1)
                    If objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID").FieldName).ToString() IsNot Nothing Then
                        Seid = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID").FieldName).ToString()
                        ownerid = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID").FieldName).ToString()
                    Else
                        Seid = Nothing
                    End If
                Else
                    ' Grid rows with a non-empty LINKTO get an empty strPath, so the Trim check
                    ' below skips them without exporting anything.
                    If objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("LINKTO")).ToString().Length = 0 Then
                        strPath = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("ID")).ToString()
                    Else
                        strPath = ""
                    End If

                    ' Seid is set to Nothing when the grid cell is missing or DBNull, so
                    ' FileFolderRight receives no SEID for that row.
                    If objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("SEID")) IsNot Nothing AndAlso Not IsDBNull(objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("SEID"))) Then
                        Seid = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("SEID"))
                        ownerid = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("OWNERID"))
                    Else
                        Seid = Nothing
                    End If
                End If

                ' Only the last segment of a backslash path is kept as the id. For example,
                ' "FD1\FD2\FL7" becomes "FL7".
                If InStr(strPath.ToString(), "\") Then
                    strPath = strPath.ToString().Substring(strPath.LastIndexOf("\") + 1)
                End If
                If strPath.ToString().Trim() <> "" Then
                    ' For an id starting with "DR", the grid row's PATH column is used as the id
                    ' instead.
                    If strPath.ToString().Substring(0, 2) = "DR" Then
                        strPath = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("PATH")).ToString()
                    End If
                    Dim strVersion As String
                    ' A missing item shows message A44 and stops the whole loop, not just this
                    ' item.
                    If IsFileFolderExist(strPath.ToString().Trim) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If

                    ' "FL" ids are exported as single files. Rows whose DOCTYPE is "1" are passed
                    ' over.
                    If strPath.ToString().Substring(0, 2) = "FL" Then
                        If objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("DOCTYPE")).ToString() <> "1" Then
                            If IsFileFolderExist(strPath) Then
                                ' A single selected item needs only the READ right, while
                                ' exporting several needs the EXPORT right. A refusal sets
                                ' blnmoreflag for the warning shown after the loop.
                                If FileFolderRight(Seid, ownerid, IIf(fileid.Length = 1, RIGHT.READ, RIGHT.EXPORT), strPath, Nothing) Then
                                    strVersion = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("VERSION")).ToString().Trim()
                                    ' GetPath returns an id path and a name path joined by ">".
                                    ' The last segment of part 0 is the stored file id, and the
                                    ' last segment of part 1 is the file name.
                                    Dim strinPath() As String = GetPath(strPath, "N").Split(">")
                                    ' The 256-character limit is measured on the plain name,
                                    ' before any id or version suffix is added. Longer paths go to
                                    ' the unexported list instead of being downloaded.
                                    If (objMain.folDlg.SelectedPath + "\" + strinPath(1).ToString().Substring(strinPath(1).LastIndexOf("\") + 1)).Length > 256 Then
                                        objDr = objNoofExportDt.NewRow()
                                        objDr("FILEFOLDER") = "FL"
                                        objDr("FileFolderPath") = strinPath(1).ToString().Substring(strinPath(1).LastIndexOf("\") + 1)
                                        objNoofExportDt.Rows.Add(objDr)
                                    Else
                                        Dim sourceFile As String
                                        Dim fname As String
                                        Dim destFile As String
                                        fname = strinPath(1).ToString.Substring(strinPath(1).LastIndexOf("\") + 1)
                                        sourceFile = strinPath(0).ToString.Substring(strinPath(0).LastIndexOf("\") + 1)
                                        ' Versioned naming puts the id and version before the
                                        ' extension, with version 1 used when the grid value is
                                        ' empty. For example, "report.pdf" with id FL12 and
                                        ' version 3 becomes "<target>\report-FL12-v3.pdf".
                                        If blnHasAppendCounter = True Then
                                            destFile = objMain.folDlg.SelectedPath + "\" + Path.GetFileNameWithoutExtension(fname) + "-" + sourceFile + "-v" & IIf(strVersion = "", 1, strVersion) & Path.GetExtension(fname)
                                        Else
                                            destFile = objMain.folDlg.SelectedPath + "\" + fname
                                        End If

                                        ' The overwrite dialog appears only while strDupMsg is
                                        ' empty. Once the answer "Yes All" is stored, later
                                        ' clashes are overwritten without asking again.
                                        If File.Exists(destFile) Then
                                            If strDupMsg = "" Then
                                                ' The size of the stored file is looked up by file
                                                ' id, with single quotes doubled inside the SQL
                                                ' literal, and passed to the dialog along with the
                                                ' target path.
                                                Dim filesize As Double = objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID ='" + strinPath(0).Substring(strinPath(0).LastIndexOf("\") + 1).Replace("'", "''") + "'", False)
                                                Dim strmsg As Form = New frmOverwrite("-1", 0, 0, filesize, "", objMain.folDlg.SelectedPath + "\" + strinPath(1).ToString().Substring(strinPath(1).LastIndexOf("\") + 1))
                                                strmsg.TopMost = True
                                                strmsg.ShowDialog()
                                                strmsg.Dispose()
                                            End If
                                        End If
                                        ' An empty answer means no clash was found, so it proceeds
                                        ' just like "Yes" or "Yes All".
                                        If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                            Application.DoEvents()
                                            ' The audit event is written before the download, so
                                            ' it is recorded whether or not DownloadFile succeeds.
                                            AddEvent(Path.GetFileName(strinPath(0)), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromClient, objMain.folDlg.SelectedPath + "\" + strinPath(1).ToString().Substring(strinPath(1).LastIndexOf("\") + 1)), AuditAccess.Access, 2)
                                            Dim objstream As MemoryStream = Nothing

                                            ' A True result counts the file in i, which is later
                                            ' passed to SendExportEmail. A False result sets
                                            ' blnValidFailExists so message A335 is shown at the
                                            ' end.
                                            If DownloadFile(destFile, Path.GetFileNameWithoutExtension(strinPath(0)), True, True, objstream, False, False) Then
                                                i = i + 1
                                                If ShowExport = True Then
                                                    objDr = objNoofExported.NewRow()
                                                    objDr("FFID") = Path.GetFileName(strinPath(0))
                                                    objDr("FHEADERID") = Path.GetFileName(Path.GetDirectoryName(strinPath(0)))
                                                    objDr("FNAME") = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("NAME")).ToString()
                                                    objDr("FDESC") = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("DESCRIPTION")).ToString()
                                                    objDr("FNOTES") = objMain.gvActiveView.GetRowCellValue(fileid(idx), objMain.gvActiveView.Columns("NOTES")).ToString()
                                                    objDr("PATH") = objMain.folDlg.SelectedPath + "\" + strinPath(1).ToString().Substring(strinPath(1).LastIndexOf("\") + 1)
                                                    objNoofExported.Rows.Add(objDr)
                                                End If
                                            Else
                                                blnValidFailExists = True
                                            End If
                                        Else
                                            ' "No" skips only this file and is cleared so the next
                                            ' clash prompts again. "Cancel" ends the whole loop.
                                            If strDupMsg = "No" Then
                                                strDupMsg = ""
                                            End If
                                            If strDupMsg = "Cancel" Then
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Else
                                    blnmoreflag = False
                                End If
                            End If
                        End If
                    ElseIf strPath.ToString().Substring(0, 2) = "FD" Then
                        Try
                            Dim strinPath(2) As String

                            strinPath = GetPath(strPath, "N").Split(">")
                            If FileFolderRight(Seid, ownerid, RIGHT.EXPORT, strPath, Nothing) Then
                                ' An existing folder of the same name triggers the overwrite
                                ' dialog in folder mode, with 1 as its second argument.
                                If Directory.Exists(objMain.folDlg.SelectedPath + "\" + strinPath(1).Substring(strinPath(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then
                                        Dim objfrmOverwrite As New frmOverwrite(strinPath(0).Substring(strinPath(0).LastIndexOf("\") + 1), 1, 0, 0, "", "")
                                        objfrmOverwrite.ShowDialog()
                                        objfrmOverwrite.Dispose()
                                    End If
                                End If
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    ' One query returns every descendant of the folder. Each row
                                    ' is used through its IDPATH, NAMEPATH, FID, FHEADER, FNAME,
                                    ' FDESC, NOTES, VERSIONS and DOCTYPE columns.
                                    objFileFolderList = objDB.cmdDataTable("SELECT * FROM GETSUBFILEFOLDERLIST('" & strPath.Replace("'", "''") & "','N')")
                                    For j As Integer = 0 To objFileFolderList.Rows.Count - 1
                                        ' Cancelling inside a folder leaves the method at once, so
                                        ' no summary message and no export email follow. The
                                        ' Finally block still runs.
                                        If blnCancelProg = True Then
                                            blnCancelProg = False
                                            blnFailExport = True
                                            Exit Sub
                                        End If
                                        If objFileFolderList.Rows(j).Item("DOCTYPE").ToString() <> "1" Then
                                            Dim strSubFolderPaths(2) As String
                                            strSubFolderPaths(0) = objFileFolderList.Rows(j).Item("IDPATH").ToString()
                                            strSubFolderPaths(1) = objFileFolderList.Rows(j).Item("NAMEPATH").ToString()
                                            ' Each descendant is checked separately for EXPORT by
                                            ' its FID, with empty SEID and owner values. A row
                                            ' that fails is skipped without setting blnmoreflag.
                                            If FileFolderRight("", "", RIGHT.EXPORT, objFileFolderList.Rows(j).Item("FID").ToString(), Nothing) Then
                                                If blnClickOnGrid = False Then
                                                    If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                        Try
                                                            ' Cuts the selected folder's parent path off the
                                                            ' descendant's name path so the export starts at the
                                                            ' selected folder. For example, with
                                                            ' "Projects\Alpha" as the folder,
                                                            ' "Projects\Alpha\Docs\a.txt" becomes
                                                            ' "Alpha\Docs\a.txt". If Substring throws, the
                                                            ' untrimmed path is kept.
                                                            If InStr(strinPath(1).ToString(), "\") Then
                                                                strSubFolderPaths(1) = strSubFolderPaths(1).Substring(strinPath(1).ToString().Substring(0, strinPath(1).LastIndexOf("\") + 1).Length)
                                                            Else
                                                                strSubFolderPaths(1) = strSubFolderPaths(1)
                                                            End If
                                                        Catch ex As Exception

                                                        End Try
                                                    Else
                                                        ' Under an "LC" root, the name path is cut at the
                                                        ' last occurrence of the selected folder's own name.
                                                        ' For example, the name "Alpha" turns
                                                        ' "Root\Alpha\b.txt" into "Alpha\b.txt".
                                                        Dim strinPathSub() As String = GetPath(fileid(idx).substring(fileid(idx).lastindexof("\") + 1), "N").Split(">")
                                                        strinPathSub(1) = strinPathSub(1).Substring(strinPathSub(1).LastIndexOf("\") + 1)
                                                        strSubFolderPaths(1) = strSubFolderPaths(1).ToString().Substring(strSubFolderPaths(1).LastIndexOf(strinPathSub(1)))
                                                    End If
                                                Else
                                                    If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                        ' In this branch, the selected grid row whose PATH
                                                        ' equals the current item gives the NAME at which
                                                        ' the descendant's name path is cut.
                                                        If idMultiple IsNot Nothing AndAlso strSelectedPath <> "" Then
                                                            Dim selectedRows() As Integer = objMain.gvActiveView.GetSelectedRows()
                                                            For row As Int16 = 0 To selectedRows.Length - 1
                                                                If fileid(idx) = objMain.gvActiveView.GetRowCellValue(selectedRows(row), "PATH") Then
                                                                    If row = 0 Then
                                                                        If InStr(strinPath(1).ToString(), "\") Then
                                                                            strSubFolderPaths(1) = strSubFolderPaths(1).ToString().Substring(strSubFolderPaths(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(selectedRows(row), objMain.gvActiveView.Columns("NAME"))))
                                                                        Else
                                                                            strSubFolderPaths(1) = strSubFolderPaths(1)
                                                                        End If
                                                                    Else
                                                                        strSubFolderPaths(1) = strSubFolderPaths(1).ToString().Substring(strSubFolderPaths(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(selectedRows(row), objMain.gvActiveView.Columns("NAME"))))
                                                                    End If
                                                                    Exit For
                                                                End If
                                                            Next
                                                        Else
                                                            strSubFolderPaths(1) = strSubFolderPaths(1)
                                                            If InStr(strinPath(1).ToString(), "\") Then
                                                                strSubFolderPaths(1) = strSubFolderPaths(1).Substring(strinPath(1).ToString().Substring(0, strinPath(1).LastIndexOf("\") + 1).Length)
                                                            Else
                                                                strSubFolderPaths(1) = strSubFolderPaths(1)
                                                            End If
                                                        End If
                                                    Else
                                                        ' For a grid selection under an "LC" root, the
                                                        ' relative path is left empty here.
                                                        strSubFolderPaths(1) = ""
                                                    End If
                                                End If
                                                ' When IDPATH has several segments, the last one's
                                                ' prefix decides between folder and file. A
                                                ' single-segment IDPATH is handled in the Else
                                                ' branch, which only creates folders.
                                                If InStr(strSubFolderPaths(0).ToString(), "\") Then
                                                    'Check whether Folder Available or Folder Belongs to File
                                                    If strSubFolderPaths(0).Substring(strSubFolderPaths(0).LastIndexOf("\") + 1, 2) = "FD" Then
                                                        ' Missing folders are created only when the full
                                                        ' path fits in 256 characters. Longer ones are
                                                        ' listed as unexported, and the row is skipped.
                                                        If Not System.IO.Directory.Exists(objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()) Then
                                                            If (objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()).Length > 256 Then
                                                                objDr = objNoofExportDt.NewRow()
                                                                objDr("FILEFOLDER") = "FD"
                                                                objDr("FILEFOLDERPATH") = strSubFolderPaths(1).ToString()
                                                                objNoofExportDt.Rows.Add(objDr)
                                                                Continue For
                                                            Else
                                                                Directory.CreateDirectory(objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString())
                                                            End If

                                                        End If
                                                        If ShowExport = True Then
                                                            objDr = objNoofExported.NewRow()
                                                            objDr("FFID") = objFileFolderList.Rows(j).Item("FID").ToString()
                                                            objDr("FHEADERID") = objFileFolderList.Rows(j).Item("FHEADER").ToString()
                                                            objDr("FNAME") = objFileFolderList.Rows(j).Item("FNAME").ToString()
                                                            objDr("FDESC") = objFileFolderList.Rows(j).Item("FDESC").ToString()
                                                            objDr("FNOTES") = objFileFolderList.Rows(j).Item("NOTES").ToString()
                                                            objDr("PATH") = objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()
                                                            objNoofExported.Rows.Add(objDr)
                                                        End If
                                                        ' The folder's audit entry uses the last IDPATH
                                                        ' segment as its id and the local folder path as the
                                                        ' remark.
                                                        AddEvent(strSubFolderPaths(0).Substring(strSubFolderPaths(0).LastIndexOf("\") + 1), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromClient, objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()), AuditAccess.Access, 2)
                                                    Else
                                                        If strSubFolderPaths(0).Substring(strSubFolderPaths(0).LastIndexOf("\") + 1, 2) = "FL" Then
                                                            ' Shortcut entries with a .LNK extension are not
                                                            ' exported. Files inside folders use a 250-character
                                                            ' limit rather than 256.
                                                            If Path.GetExtension(strSubFolderPaths(1)).ToUpper(cl) <> ".LNK" Then
                                                                If (objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()).Length > 250 Then
                                                                    objDr = objNoofExportDt.NewRow()
                                                                    objDr("FILEFOLDER") = "FL"
                                                                    objDr("FILEFOLDERPATH") = strSubFolderPaths(1).ToString()
                                                                    objNoofExportDt.Rows.Add(objDr)
                                                                    Continue For
                                                                Else
                                                                    Dim destFile As String
                                                                    ' Inside a folder, the versioned name keeps the
                                                                    ' relative directory. For example, "Docs\a.txt" with
                                                                    ' id FL9 and version 2 becomes
                                                                    ' "<target>\Docs\a-FL9-v2.txt", and an empty
                                                                    ' VERSIONS value gives v1.
                                                                    If blnHasAppendCounter = True Then
                                                                        Dim fname As String
                                                                        fname = strSubFolderPaths(1).ToString
                                                                        Dim strFileVersion = objFileFolderList.Rows(j).Item("VERSIONS").ToString()
                                                                        Dim sourceFile As String
                                                                        sourceFile = strSubFolderPaths(0).ToString()
                                                                        destFile = objMain.folDlg.SelectedPath + "\" + Path.GetDirectoryName(fname) + "\" + Path.GetFileNameWithoutExtension(fname) + "-" + Path.GetFileName(sourceFile) + "-v" & IIf(strFileVersion = "", 1, strFileVersion) & Path.GetExtension(fname)
                                                                    Else
                                                                        destFile = objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()
                                                                    End If
                                                                    Dim objstream As MemoryStream = Nothing
                                                                    ' DownloadFile is given the last IDPATH segment
                                                                    ' without its extension as the file id. Its result
                                                                    ' drives the same counter and failure flag as a
                                                                    ' single-file export.
                                                                    If DownloadFile(destFile, Path.GetFileNameWithoutExtension(strSubFolderPaths(0)), True, True, objstream, False, False) = False Then
                                                                        blnValidFailExists = True
                                                                    Else
                                                                        i = i + 1
                                                                        If ShowExport = True Then
                                                                            objDr = objNoofExported.NewRow()
                                                                            objDr("FFID") = objFileFolderList.Rows(j).Item("FID").ToString()
                                                                            objDr("FHEADERID") = objFileFolderList.Rows(j).Item("FHEADER").ToString()
                                                                            objDr("FNAME") = objFileFolderList.Rows(j).Item("FNAME").ToString()
                                                                            objDr("FDESC") = objFileFolderList.Rows(j).Item("FDESC").ToString()
                                                                            objDr("FNOTES") = objFileFolderList.Rows(j).Item("NOTES").ToString()
                                                                            objDr("PATH") = objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()
                                                                            objNoofExported.Rows.Add(objDr)
                                                                        End If
                                                                    End If
                                                                    ' The audit event is written after the download
                                                                    ' attempt and is logged even when the download
                                                                    ' failed.
                                                                    AddEvent(objFileFolderList.Rows(j).Item("FID").ToString(), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromClient, objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()), AuditAccess.Access, 2)
                                                                    Application.DoEvents()
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Else

                                                    ' With a single-segment IDPATH, only folders are
                                                    ' created, using the same 250-character limit as
                                                    ' files.
                                                    If strSubFolderPaths(0).ToString().Substring(0, 2) = "FD" Then
                                                        If Not System.IO.Directory.Exists(objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()) Then
                                                            If (objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()).Length > 250 Then
                                                                objDr = objNoofExportDt.NewRow()
                                                                objDr("FILEFOLDER") = "FD"
                                                                objDr("FILEFOLDERPATH") = strSubFolderPaths(1).ToString()
                                                                objNoofExportDt.Rows.Add(objDr)
                                                                Continue For
                                                            Else
                                                                Directory.CreateDirectory(objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString())
                                                            End If

                                                        End If
                                                        If ShowExport = True Then
                                                            objDr = objNoofExported.NewRow()
                                                            objDr("FFID") = objFileFolderList.Rows(j).Item("FID").ToString()
                                                            objDr("FHEADERID") = objFileFolderList.Rows(j).Item("FHEADER").ToString()
                                                            objDr("FNAME") = objFileFolderList.Rows(j).Item("FNAME").ToString()
                                                            objDr("FDESC") = objFileFolderList.Rows(j).Item("FDESC").ToString()
                                                            objDr("FNOTES") = objFileFolderList.Rows(j).Item("NOTES").ToString()
                                                            objDr("PATH") = objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()
                                                            objNoofExported.Rows.Add(objDr)
                                                        End If
                                                        AddEvent(strSubFolderPaths(0).ToString(), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromClient, objMain.folDlg.SelectedPath + "\" + strSubFolderPaths(1).ToString()), AuditAccess.Access, 2)
                                                    End If
                                                End If
                                                Application.DoEvents()
                                            End If
                                        End If
                                    Next
                                End If
                            Else
                                blnmoreflag = False
                            End If
                        Catch ex As Exception
                            ' A failure anywhere in the folder export is logged, shown only when
                            ' show_error is set, and ends the item loop, while the code after the
                            ' loop still runs.
                            WriteLog(ex.ToString())
                            If show_error Then
                                MsgBox(ex.ToString)
                            End If
                            Exit For
                        End Try
                    End If
                End If
                ' "Yes" and "No" apply to one item only, so they are cleared here. "Yes All" and
                ' "Cancel" stay set for the items that follow.
                If strDupMsg = "Yes" Or strDupMsg = "No" Then
                    strDupMsg = ""
                End If
                Dim objExportClose As New Display(AddressOf SetDeligate)
                ' Mode 3 advances the bar by one step per top-level item, including items that
                ' were skipped.
                objMain.Invoke(objExportClose, 3, 0)

            Next

            'Send Export email
            SendExportEmail(i, fileid)

            ' At least one rights check refused an item, so warning A49 is shown and the export is
            ' marked failed.
            If blnmoreflag = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                blnFailExport = True
            End If
            If blnValidFailExists Then
                XtraMessageBox.Show(Message("A335"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            'Display unexported file list
            If objNoofExportDt.Rows.Count > 0 Then
                ' The list of over-long paths is shown through objMain.Invoke, so the form is
                ' created on objMain's thread.
                Dim objShowUnExportedFileList As New DisplayForm(AddressOf ShowUnExportedFileList)
                objMain.Invoke(objShowUnExportedFileList, objNoofExportDt)
            End If
        Catch ex As Exception
            ' Any exception not caught inside the folder block is logged and marks the export
            ' failed. The Finally block below still restarts Runtimer.
            WriteLog(ex.ToString())
            blnFailExport = True
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            objMain.Invoke(objMain.Runtimer, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on objMain's thread through Invoke and changes the objExport window according to intNo.
    ''' Mode 1 sets the maximum to intLength, mode 2 sets the status text, and mode 3 steps the bar
    ''' by one; any other value does nothing. Mode 2 calls Update on the Cancel button and the label
    ''' so they repaint immediately during the long export loop. intLength is used only by mode 1.
    ''' </summary>
    Private Shared Sub SetDeligate(ByVal intNo As Integer, ByVal intLength As Integer)
        Try
            Select Case intNo
                Case 1
                    objMain.objExport.pbcFile.Properties.Maximum = intLength
                Case 2
                    objMain.objExport.lblMsg.Text = "Exporting files...  "
                    objMain.objExport.btnCancel.Update()
                    objMain.objExport.lblMsg.Update()
                Case 3
                    objMain.objExport.pbcFile.Increment(1)
                    objMain.objExport.pbcFile.Update()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
