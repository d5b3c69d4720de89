' Exports stored files and folders to a folder on disk and imports them back through UploadFile.
' Export takes its items either from the caller (an array of IDs plus a destination path) or from
' a folder dialog and the focused tree node or the selected grid rows. It checks rights for each
' item, downloads it, and writes an audit event. The shared strDupMsg answer controls overwrite
' prompts for the whole run. A timer on objMain is paused for the length of the export. Import
' clears the shared duplicate-handling state before it calls UploadFile, and Restore only reports
' success or a logged exception.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.IO
Imports DVCommon.ModMain
Imports System.ComponentModel

Partial Public Class clsFile
    ''' <summary>
    ''' These shared flags and strings hold duplicate and update decisions; Import resets every one
    ''' of them before it calls UploadFile, so no decision carries over from one import to the next.
    ''' </summary>
    Private Shared blnDupFolder As Boolean
    Private Shared blnCancel As Boolean
    ''' <summary>
    ''' Import creates a new list here and clears it and sets it to Nothing in its Finally block, so
    ''' the list only exists while an import is running.
    ''' </summary>
    Private Shared arrFolderList As ArrayList
    Private Shared strBypassFolderList As String
    Private Shared blnPPUpdate As Boolean
    ''' <summary>
    ''' strOwnerId and strSecurityID go to FileFolderRight for every folder export and for each of
    ''' its sub-rows, instead of the per-row SEID and OWNERID read for single files.
    ''' </summary>
    Private Shared strOwnerId, strSecurityID, strPPMsg As String

    'Gets an array of logical drives on the local computer.  declared as shared and referenced by the class name so it is available for the lifetime of the process 
    Private Shared rmDrives() As String

    ''' <summary>
    ''' Returns True when the run was not cancelled and at least one item was counted, and also when
    ''' there was nothing to export (arr is Nothing). Returns False on a failed right check, on
    ''' Cancel, on a zero count, on an early Exit Function, or on an exception.
    ''' </summary>
    Public Shared Function Export(ByVal ExportFrom As ExportFrom, ByVal IsMultiple As Boolean, Optional ByVal ArrSourceObj As Array = Nothing, Optional ByVal strDestinationPath As String = "", Optional ByVal blnExport As Boolean = True) As Boolean
        Dim ds As System.Windows.Forms.FolderBrowserDialog, arr As Array
        Dim strSourcePath, strFileName As String, arrFile() As String
        Dim blnValue As Boolean = True, dt As DataTable, iCount As Integer, strSeid, strFileVersion, strFileCode, strDestinationFilePath, strFileOwnerID, strActionToBePerformed As String
        Dim blnExportQueue As Boolean = False
        ' The dialog object also holds the destination: in caller mode its SelectedPath is set
        ' directly and the dialog is never shown.
        ds = New FolderBrowserDialog
        Try
            ' The action text is only used inside the audit remarks; an ExportFrom value outside
            ' these five cases leaves it Nothing.
            Select Case ExportFrom
                Case ExportFrom.CDBurning
                    strActionToBePerformed = My.Resources.Resources.ExportFromCDBurning

                Case ExportFrom.Client
                    strActionToBePerformed = My.Resources.Resources.ExportFromClient

                Case ExportFrom.DefaultEmailClient
                    strActionToBePerformed = My.Resources.Resources.ExportFromDefaultEmailClient

                Case ExportFrom.LocalComputer
                    strActionToBePerformed = My.Resources.Resources.ExportFromLC

                Case ExportFrom.QuickEmail
                    strActionToBePerformed = My.Resources.Resources.ExportFromQuickMail
            End Select

            ' The timer is turned off for the whole export; the Finally block turns it back on
            ' after every exit, including each Exit Function inside the Try.
            objMain.Invoke(objMain.Runtimer, False)

            ' Caller mode needs both a source array and a non-empty destination; if either is
            ' missing, the dialog path is used instead.
            If ArrSourceObj IsNot Nothing AndAlso strDestinationPath <> "" Then
                arr = ArrSourceObj
                ds.SelectedPath = strDestinationPath.ToString
            Else
                ' If the dialog is cancelled, arr stays Nothing and the check below returns True
                ' without exporting anything.
                If ds.ShowDialog = Windows.Forms.DialogResult.OK Then

                    If ds.SelectedPath Is Nothing Then
                        Exit Function
                    End If
                    '''''Check Root Drive is choosen
                    CheckDrives() 'check the system's disk drive!
                    ' CheckDrives fills rmDrives. A selected path that exactly equals one of its
                    ' entries is refused with message A120, and the function returns its default
                    ' of False.
                    For intcount As Byte = 0 To rmDrives.Length - 1
                        If ds.SelectedPath = rmDrives(intcount) Then
                            XtraMessageBox.Show(Message("A120"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    Next

                    ' From the tree, arr holds one PATH string. From the grid, arr holds row
                    ' handles, so later reads of arr(i) in grid mode are handles and not IDs.
                    If blnClickOnGrid = False Then
                        arr = CType(New String() {objMain.trvExplorer.FocusedNode("PATH")}, Array)
                    Else
                        arr = objMain.gvActiveView.GetSelectedRows
                    End If
                End If
            End If
            If arr Is Nothing Then
                Export = True
                Exit Function
            End If
            objProg = New frmProgress(True)
            ' Maximum is Length - 1 and each item calls Increment(1) once, so the bar fills as the
            ' last items are handled.
            objProg.pbcFile.Properties.Maximum = arr.Length - 1

            If blnShowProgresbar Then
                objProg.Owner = objMain
                objProg.Show()
            End If
            ' Clearing the answer means the first duplicate found in this run brings up the
            ' overwrite dialog.
            strDupMsg = ""
            ''''FILE

            Dim blnWithVersion As Boolean = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='FILENAMEWITHVER'", False)

            ' Each pass handles one item and first checks blnBurningCancel. The FILENAMEWITHVER
            ' setting read once above applies to every item in the run.
            For i As Int16 = 0 To arr.Length - 1
                If blnBurningCancel = True Then
                    Export = False
                    Exit Function
                End If
                objProg.lblMsg.Text = My.Resources.Resources.Exporting_files & "  "
                objProg.btnCancel.Update()
                objProg.lblMsg.Update()

                ' The source ID comes from arr(i) in caller mode, from the focused tree node in
                ' tree mode, or from the grid row's ID column.
                If strDestinationPath.ToString <> "" Then
                    strSourcePath = arr(i).ToString
                ElseIf blnClickOnGrid = False Then
                    strSourcePath = objMain.trvExplorer.FocusedNode(1)
                    If objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID")).ToString IsNot Nothing Then
                        strSeid = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID")).ToString
                        strFileOwnerID = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID")).ToString
                    Else
                        strSeid = Nothing
                    End If
                Else
                    ' A grid row with a non-empty LINKTO gets an empty source, so nothing is
                    ' exported for it and only the progress bar moves on.
                    If objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("LINKTO")).ToString.Length = 0 Then
                        strSourcePath = objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("ID")).ToString
                    Else
                        strSourcePath = ""
                    End If
                    If objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("SEID")) IsNot Nothing AndAlso Not IsDBNull(objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("SEID"))) Then
                        strSeid = objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("SEID"))
                        strFileOwnerID = objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("OWNERID"))
                    Else
                        strSeid = Nothing
                    End If
                End If

                ' Only the last path segment is kept: "A\B\FLx" becomes "FLx". The two-letter
                ' prefix tests below depend on this.
                If InStr(strSourcePath.ToString, "\") Then
                    strSourcePath = strSourcePath.ToString.Substring(strSourcePath.LastIndexOf("\") + 1)
                End If
                If strSourcePath.ToString.Trim <> "" Then
                    ' A "DR" ID is replaced by the row's PATH cell, which reads arr(i) as a grid
                    ' row handle.
                    If strSourcePath.ToString.Substring(0, 2) = "DR" Then
                        strSourcePath = objMain.gvActiveView.GetRowCellValue(arr(i), objMain.gvActiveView.Columns("PATH")).ToString
                    End If

                    ' A missing item ends the whole loop, not only this item; the email and the
                    ' result checks still run afterwards.
                    If IsFileFolderExist(strSourcePath.ToString.Trim) = False Then
                        XtraMessageBox.Show(Message("A44"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit For
                    End If

                    If strSourcePath.ToString.Substring(0, 2) = "FL" Then
                        If IsFileFolderExist(strSourcePath) Then

                            ' Multiple exports need the EXPORT right and single ones need READ. A
                            ' failure sets blnValue, which makes Export return False after the
                            ' loop, but the other items are still processed.
                            If FileFolderRight(strSeid, strFileOwnerID, CType(IIf(IsMultiple = True, RIGHT.EXPORT, RIGHT.READ), RIGHT), strSourcePath, Nothing) Then
                                ' GetPath with "N" gives an ID path and a name path joined by ">".
                                ' arrFile(0) is the ID path and arrFile(1) is the name path.
                                arrFile = GetPath(strSourcePath, "N").Split(">")

                                ' When blnExport is False, only the last segment is kept.
                                ' Otherwise everything after the first backslash is kept:
                                ' "Root\Sub\a.txt" becomes "a.txt" in the first case and
                                ' "Sub\a.txt" in the second.
                                If Not blnExport Then
                                    strFileName = arrFile(1).ToString.Substring(arrFile(1).LastIndexOf("\") + 1)
                                    strFileCode = arrFile(0).ToString.Substring(arrFile(0).LastIndexOf("\") + 1)
                                Else
                                    strFileName = arrFile(1).ToString.Substring(arrFile(1).IndexOf("\") + 1)
                                    strFileCode = arrFile(0).ToString.Substring(arrFile(0).IndexOf("\") + 1)
                                End If

                                ' In caller mode, 15-character IDs read VERSION from FILEVERSION
                                ' and other IDs read VERSIONS from CONTAINER. In dialog mode the
                                ' version comes from the VERSION cell of the grid row with this
                                ' ID.
                                If strDestinationPath.ToString <> "" Then
                                    If strSourcePath.Length = 15 Then
                                        strFileVersion = objDB.cmdExecuteScalar("SELECT VERSION FROM FILEVERSION WHERE FILEID='" & strSourcePath.Replace("'", "''") & "'", False)
                                    Else
                                        strFileVersion = objDB.cmdExecuteScalar("SELECT VERSIONS FROM CONTAINER WHERE FILEID='" & strSourcePath.Replace("'", "''") & "'", False)
                                    End If
                                Else
                                    strFileVersion = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.LocateByValue("ID", strSourcePath), objMain.gvActiveView.Columns("VERSION")).ToString.Trim
                                End If

                                ' With versioned names, name "a.txt", code "FLx" and an empty
                                ' version give "a-FLx-v1.txt". GetFileNameWithoutExtension drops
                                ' any subfolder, which the unversioned form keeps.
                                If blnWithVersion Then
                                    strDestinationFilePath = ds.SelectedPath & "\" & Path.GetFileNameWithoutExtension(strFileName) & "-" & Path.GetFileName(strFileCode) & "-v" & IIf(strFileVersion = "", 1, strFileVersion) & Path.GetExtension(strFileName)
                                Else
                                    strDestinationFilePath = ds.SelectedPath & "\" & strFileName
                                End If

                                ' The overwrite dialog opens only when the target exists and no
                                ' earlier answer is still held. The size shown comes from
                                ' CONTAINER for non-15-character IDs and from FILEVERSION for
                                ' 15-character IDs.
                                If strSourcePath.Length <> 15 Then
                                    If File.Exists(strDestinationFilePath) Then
                                        If strDupMsg = "" Then
                                            Dim dblFileSize As Double = objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID ='" & arrFile(0).Substring(arrFile(0).LastIndexOf("\") + 1).Replace("'", "''") & "'", False)
                                            Dim fov As New frmOverwrite(arrFile(0).Substring(arrFile(0).LastIndexOf("\") + 1), 0, 0, dblFileSize, "", "")
                                            fov.ShowDialog()
                                        End If
                                    End If
                                Else
                                    If File.Exists(strDestinationFilePath) Then
                                        If strDupMsg = "" Then
                                            Dim dblFileSize As Double = objDB.cmdExecuteScalar("SELECT FILESIZE FROM FILEVERSION WHERE FILEID ='" & strSourcePath.Replace("'", "''") & "'", False)
                                            Dim fov As New frmOverwrite(strSourcePath, 0, 0, dblFileSize, "", "")
                                            fov.ShowDialog()
                                        End If
                                    End If
                                End If

                                ' An empty answer (no prompt was needed) lets the download go
                                ' ahead the same way as Yes; Yes All stays set and covers later
                                ' items.
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    If strSourcePath.Length <> 15 Then
                                        ' Non-15-character IDs download by the last segment of the
                                        ' ID path. A failed download sets the notice flag for
                                        ' message A335 and is not counted.
                                        If Not DownloadFile(strDestinationFilePath, Path.GetFileNameWithoutExtension(arrFile(0)), True, True, Nothing, False, False) Then
                                            blnExportQueue = True
                                        Else
                                            iCount += 1
                                            ' No audit event is written when ExportFrom is
                                            ' Client.
                                            If ExportFrom <> clsFile.ExportFrom.Client Then
                                                AddEvent(Path.GetFileName(arrFile(0)), AuditEvent.Export, String.Format(My.Resources.Resources.AuditRemarks_Export, strActionToBePerformed, ds.SelectedPath & "\" & arrFile(1).ToString.Substring(arrFile(1).LastIndexOf("\") + 1)), AuditAccess.Access, 2)
                                            End If
                                        End If
                                    Else
                                        ' 15-character IDs download by the full source ID; success
                                        ' and failure are handled the same way as in the branch
                                        ' above.
                                        If DownloadFile(strDestinationFilePath, strSourcePath, True, True, Nothing, False, False) = False Then
                                            blnExportQueue = True
                                        Else
                                            iCount += 1
                                            If ExportFrom <> clsFile.ExportFrom.Client Then
                                                AddEvent(Path.GetFileName(arrFile(0)), AuditEvent.Export, String.Format(My.Resources.Resources.AuditRemarks_Export, strActionToBePerformed, ds.SelectedPath & "\" & arrFile(1).ToString.Substring(arrFile(1).LastIndexOf("\") + 1)), AuditAccess.Access, 2)
                                            End If
                                        End If
                                    End If
                                ElseIf strDupMsg = "No" Then
                                    ' No skips only this item; the answer is cleared so the next
                                    ' duplicate asks again.
                                    strDupMsg = ""
                                ElseIf strDupMsg = "Cancel" Then
                                    ' Cancel stops the loop and keeps its value, so Export returns
                                    ' False after the email is sent.
                                    Exit For
                                End If
                            Else
                                blnValue = False
                            End If

                        End If
                    ElseIf strSourcePath.ToString.Substring(0, 2) = "FD" Then
                        ''''FOLDER
                        Try
                            ' Folder export: strFLDPath(0) is the folder's ID path and
                            ' strFLDPath(1) is its name path.
                            Dim strFLDPath(2) As String
                            strFLDPath = GetPath(strSourcePath, "N").Split(">")
                            If FileFolderRight(strSecurityID, strOwnerId, RIGHT.EXPORT, strSourcePath, Nothing) Then
                                ' The duplicate check looks for a folder with the selected
                                ' folder's name at the destination; the dialog is opened with type
                                ' 1 instead of the 0 used for files.
                                If Directory.Exists(ds.SelectedPath & "\" & strFLDPath(1).Substring(strFLDPath(1).LastIndexOf("\") + 1)) Then
                                    If strDupMsg = "" Then 'dont show the box several times for the subfile folders
                                        Dim fov As New frmOverwrite(strFLDPath(0).Substring(strFLDPath(0).LastIndexOf("\") + 1), 1, 0, 0, "", "")
                                        fov.ShowDialog()
                                    End If
                                End If
                                If strDupMsg = "Yes" Or strDupMsg = "Yes All" Or strDupMsg = "" Then
                                    ' Each row supplies IDPATH, NAMEPATH, FID and VERSIONS. The
                                    ' loop starts at index 1, so row 0 is never processed.
                                    dt = objDB.cmdDataTable("SELECT * FROM GETSUBFILEFOLDERLIST('" & strSourcePath.Replace("'", "''") & "','N')")
                                    For id As Integer = 1 To dt.Rows.Count - 1
                                        If blnBurningCancel = True Then
                                            Export = False
                                            Exit Function
                                        End If
                                        Dim strFirst(2) As String
                                        strFirst(0) = dt.Rows(id)("IDPATH").ToString
                                        strFirst(1) = dt.Rows(id)("NAMEPATH").ToString
                                        ' A sub-row that fails its right check is skipped quietly
                                        ' and does not change blnValue.
                                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.EXPORT, dt.Rows(id)("FID").ToString, Nothing) Then
                                            ''''RENAME FOLDERPATH
                                            If blnClickOnGrid = False Then  'TREE 
                                                ' In the tree outside LC, the parent prefix of the
                                                ' selected folder is cut off. For the selected
                                                ' folder "Root\Projects\Alpha", the prefix
                                                ' "Root\Projects\" is 14 characters, so
                                                ' "Root\Projects\Alpha\Docs\a.txt" becomes
                                                ' "Alpha\Docs\a.txt". Any exception here leaves the
                                                ' full path.
                                                If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                    Try
                                                        If InStr(strFLDPath(1).ToString, "\") Then
                                                            strFirst(1) = strFirst(1).Substring(strFLDPath(1).ToString().Substring(0, strFLDPath(1).LastIndexOf("\") + 1).Length) 'JUST RIPOFF THE SELECTED PARENT FOLDER NAME FROM PATH
                                                        Else
                                                            strFirst(1) = strFirst(1)
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                Else  ''''LC
                                                    ' For LC, the path is cut from the first place the
                                                    ' selected folder's own name appears in it.
                                                    strFirst(1) = strFirst(1).Substring(strFirst(1).IndexOf(strFLDPath(1).Substring(strFLDPath(1).LastIndexOf("\") + 1))) 'JUST RIPOFF THE SELECTED PARENT FOLDER NAME FROM PATH
                                                End If
                                            Else  ''''MULTIPLE FOLDER
                                                If objMain.trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                                                    ' The first selected grid row whose PATH equals
                                                    ' arr(i) gives its NAME, and the path is cut from
                                                    ' the last place that name appears. Both aid
                                                    ' branches do the same thing.
                                                    If Not ArrSourceObj Is Nothing AndAlso strDestinationPath <> "" Then
                                                        Dim intSelRows As Integer() = objMain.gvActiveView.GetSelectedRows
                                                        For aid As Int16 = 0 To intSelRows.Length - 1
                                                            If arr(i) = objMain.gvActiveView.GetRowCellValue(intSelRows(aid), "PATH") Then
                                                                If aid = 0 Then
                                                                    If InStr(strFLDPath(1).ToString, "\") Then
                                                                        strFirst(1) = strFirst(1).ToString.Substring(strFirst(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(intSelRows(aid), objMain.gvActiveView.Columns("NAME"))))     'JUST RIPOFF THE SELECTED PARENT FOLDER NAME FROM PATH
                                                                    Else
                                                                        strFirst(1) = strFirst(1)
                                                                    End If
                                                                Else
                                                                    If InStr(strFLDPath(1).ToString, "\") Then
                                                                        strFirst(1) = strFirst(1).ToString.Substring(strFirst(1).LastIndexOf(objMain.gvActiveView.GetRowCellValue(intSelRows(aid), objMain.gvActiveView.Columns("NAME"))))     'JUST RIPOFF THE SELECTED PARENT FOLDER NAME FROM PATH
                                                                    Else
                                                                        strFirst(1) = strFirst(1)
                                                                    End If
                                                                End If
                                                                Exit For
                                                            End If
                                                        Next
                                                    Else
                                                        strFirst(1) = strFirst(1)
                                                        ' Without caller data, the same prefix cut as in the
                                                        ' tree branch applies.
                                                        If InStr(strFLDPath(1).ToString, "\") Then
                                                            strFirst(1) = strFirst(1).Substring(strFLDPath(1).ToString().Substring(0, strFLDPath(1).LastIndexOf("\") + 1).Length) 'JUST RIPOFF THE SELECTED PARENT FOLDER NAME FROM PATH
                                                        Else
                                                            strFirst(1) = strFirst(1)
                                                        End If
                                                    End If
                                                Else  ''''LC
                                                    ' For LC in the grid, the relative path is empty, so
                                                    ' the targets below resolve to the destination
                                                    ' folder itself.
                                                    strFirst(1) = ""
                                                End If
                                            End If

                                            ' The row's type comes from the prefix of the last
                                            ' segment of its ID path.
                                            If InStr(strFirst(0).ToString, "\") Then
                                                If strFirst(0).Substring(strFirst(0).LastIndexOf("\") + 1, 2) = "FD" Then
                                                    If Directory.Exists(ds.SelectedPath & "\" & strFirst(1).ToString) = False Then
                                                        ' A target longer than 256 characters shows A99 and
                                                        ' ends the whole export with the default result
                                                        ' False.
                                                        If (ds.SelectedPath & "\" & strFirst(1).ToString).Length > 256 Then
                                                            XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                            Exit Function
                                                        End If
                                                        Directory.CreateDirectory(ds.SelectedPath & "\" & strFirst(1).ToString)
                                                    End If
                                                    ' One audit event is written for each folder row,
                                                    ' whether its directory was created just now or
                                                    ' already existed.
                                                    AddEvent(strFirst(0).Substring(strFirst(0).LastIndexOf("\") + 1), AuditEvent.Export, String.Format(My.Resources.Resources.AuditRemarks_Export, strActionToBePerformed, ds.SelectedPath & "\" & strFirst(1).ToString), AuditAccess.Access, 2)

                                                ElseIf strFirst(0).Substring(strFirst(0).LastIndexOf("\") + 1, 2) = "FL" Then

                                                    ' Shortcut (.LNK) entries are not downloaded,
                                                    ' counted or audited.
                                                    If Path.GetExtension(strFirst(1)).ToUpper(cl) <> ".LNK" Then
                                                        Dim extstrDestinationFilePath As String

                                                        ' The versioned sub-file name keeps its folder.
                                                        ' "Alpha\Docs\a.txt" with ID segment "FLx" and
                                                        ' version "2" becomes
                                                        ' "<dest>\Alpha\Docs\a-FLx-v2.txt"; an empty version
                                                        ' becomes v1.
                                                        If blnWithVersion Then
                                                            Dim strSubFileName As String = strFirst(1).ToString
                                                            Dim strFileID As String = strFirst(0).ToString
                                                            Dim strVersion As String = dt.Rows(id)("VERSIONS").ToString
                                                            extstrDestinationFilePath = ds.SelectedPath & "\" & Path.GetDirectoryName(strSubFileName) & "\" & Path.GetFileNameWithoutExtension(strSubFileName) & "-" & Path.GetFileName(strFileID) & "-v" & IIf(strVersion = "", 1, strVersion) & Path.GetExtension(strSubFileName)
                                                        Else
                                                            extstrDestinationFilePath = ds.SelectedPath & "\" & strFirst(1).ToString
                                                        End If
                                                        ' The download uses the last segment of the row's ID
                                                        ' path as the file ID.
                                                        If Not DownloadFile(extstrDestinationFilePath, Path.GetFileNameWithoutExtension(strFirst(0)), True, True, Nothing, False, False) Then
                                                            blnExportQueue = True
                                                        End If
                                                        Application.DoEvents()
                                                        ' Here the count goes up and the event is written
                                                        ' even when DownloadFile returned False.
                                                        iCount += 1
                                                        AddEvent(dt.Rows(id)("FID").ToString, AuditEvent.Export, String.Format(My.Resources.Resources.AuditRemarks_Export, strActionToBePerformed, ds.SelectedPath & "\" & strFirst(1).ToString), AuditAccess.Access, 2)
                                                    End If
                                                End If

                                            ElseIf strFirst(0).ToString.Substring(0, 2) = "FD" Then
                                                If Directory.Exists(ds.SelectedPath & "\" & strFirst(1).ToString) = False Then
                                                    Directory.CreateDirectory(ds.SelectedPath & "\" & strFirst(1).ToString)
                                                End If
                                            End If

                                            ' Lets pending window messages run between rows;
                                            ' blnBurningCancel is checked again at the next row.
                                            Application.DoEvents()
                                        End If
                                    Next
                                End If
                            Else
                                blnValue = False
                            End If
                        Catch ex As Exception
                            ' An exception in the folder branch ends the item loop, but the email
                            ' and the result checks still run.
                            WriteLog(ex.ToString)
                            If show_error Then
                                MsgBox(ex.ToString)
                            End If
                            Exit For
                        End Try
                    End If

                End If
                ' Yes and No apply to one item and are cleared here; Yes All and Cancel stay set
                ' for the rest of the run.
                If strDupMsg = "Yes" Or strDupMsg = "No" Then
                    strDupMsg = ""
                End If
                objProg.pbcFile.Increment(1)
                objProg.pbcFile.Update()

            Next

            ' The email is sent with the count and the source array before any result check, so it
            ' is also sent when a right check failed.
            SendExportEmail(iCount, arr)  'AUTO EMAIL
            ' A failed right check returns False here, before the download-queue notice and before
            ' the progress form is closed.
            If blnValue = False Then
                Export = False
                Exit Function
            End If
            If blnExportQueue Then XtraMessageBox.Show(Message("A335"), strDVTitleClient, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            objProg.Close()
            objProg.Dispose()
            ' Cancel takes priority, then a zero count; only a positive count with no cancel
            ' returns True.
            If strDupMsg = "Cancel" Then
                Export = False
                Exit Function
            ElseIf iCount <= 0 Then
                Export = False
                Exit Function
            Else
                Export = True
                Exit Function
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            ' blnFailExport is set only on this exception path, never on the other False results.
            blnFailExport = True
            Export = False
            Exit Function
        Finally
            objMain.Invoke(objMain.Runtimer, True)
        End Try


    End Function

    ''' <summary>
    ''' Starts each import from a clean state, runs UploadFile, and refreshes the current tab page
    ''' when the upload succeeds.
    ''' </summary>
    Public Shared Function Import() As Boolean
        Try

            strDupMsg = ""
            strDupFileMsg = ""
            strDupFolderMsg = ""
            strPPMsg = ""
            blnNo = 0
            blnBypass = 0
            blnCancel = 0
            blnDupFile = 0
            blnDupFolder = 0
            blnPPUpdate = 0
            blnCreateVersion = False
            blnKeepBoth = False
            arrFolderList = New ArrayList
            strBypassFolderList = ""
            ' The upload decision starts at "1" for every import.
            strUPDecision = "1"

            If UploadFile() Then
                ' The tab is not refilled on the search tab, while blnScan is set or without a main window (an add-in's import).
                If objMain IsNot Nothing AndAlso objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    If Not blnScan Then objMain.FillTabPage()
                End If
                Import = True
            Else
                Import = False
            End If
            Exit Function

        Catch ex As Exception
            WriteLog(ex.ToString)
            Import = False
            Exit Function
        Finally
            ' The Finally block runs after each Exit Function above, so the folder list is
            ' released on success, on failure and on exception.
            arrFolderList.Clear()
            arrFolderList = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Unlike Export and Import, this is an instance member; it returns True unless an exception is
    ''' raised, which is logged and gives False.
    ''' </summary>
    Public Function Restore(ByVal strFileID As String) As Boolean
        Try


            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)

            Return False
        End Try

    End Function


End Class
