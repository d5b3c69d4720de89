' These shared helpers open the rows selected in the main window's active grid. For file rows (IDs
' starting with "FL") they check read rights and that the file exists, then resolve a server path
' and a local file name through GetPath. The socket client then downloads the file, which is
' opened locally or shown in a PDF preview; folder rows navigate the explorer tree instead.
' FileOpen_byGallatra repeats the download step but does not open the file, clear local copies or
' update accessed dates. Both set mySocket.strSourcePhysicalPath and strFileNamePath before each
' call to DownloadFile, which uses them.
Imports ZenriMex
Imports ZenleRex.MainModule
Imports System.Diagnostics
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.IO
Namespace Global.ZenleRex
Partial Public Class clsFile
    'Description   : 'file operation related functions has been created .


    Private Shared strDestPath As String
    Private Shared blnDupFolder As Boolean
    Private Shared blnDupFile As Boolean
    Private Shared strMaxFileID As String
    Private Shared blnsocketConnect As String
    Private Shared blnNo As Boolean
    Private Shared blnCancel As Boolean
    Private Shared arrFolderList As ArrayList
    Private Shared strFolderHeaderIDPath As String
    Private Shared strFolderHeaderID As String
    ''' <summary>
    ''' Declared with upper bound 0, so it holds a single element until it is redimensioned.
    ''' </summary>
    Public Shared copyStr(0) As String
    Private Shared arrDeleteFolderList As ArrayList
    Private Shared sqlStr As String
    Private Shared clsVer As clsVer_Audit
    Private Shared arrSource As ArrayList
    Private Shared arrDestination As ArrayList
    Private Shared CurrentVnotes As String
    Private Shared blnPPUpdate As Boolean ' to identify clsfile is call from move method or from DRP drop handling
    Private Shared arrPPFolder As ArrayList
    Private Shared blnOWRights As Boolean = False
    Private Shared strPPMsg As String = ""
    Private Shared strParPath As String = String.Empty
#Region " Call File Open "
    ''' <summary>
    ''' Returns True when the loop finishes, and also when it stops early because a download failed
    ''' or a file was missing. It returns False only when an exception reaches the outer catch,
    ''' which logs it.
    ''' </summary>
    Public Shared Function FileOpen(Optional ByVal blnOpenwith As Boolean = False) As Boolean
        Try
            ' GetSelectedRows returns row handles. The loop runs once per handle, so an empty
            ' selection returns True and does nothing.
            Dim selRows As Array = objMain.gvActiveView.GetSelectedRows
            ' The Int16 counter covers up to 32,767 rows; past that the increment overflows and
            ' the outer catch returns False.
            Dim i As Int16
            Dim strFilePath As String
            Dim strIDPath() As String
            Dim strFilePath_for_FileFolderProh As String
            Dim strFileName As String
            Dim strExtName As String
            For i = 0 To selRows.Length - 1
                Dim strSelectedID As String

                ' A non-empty LinkTo cell takes priority over ID, so a link row is checked,
                ' downloaded and date-stamped as the item it points to.
                If objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                    strSelectedID = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("LinkTo")).ToString
                Else
                    strSelectedID = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("ID")).ToString

                End If


                '//02 Feb 06  file id
                If Mid(strSelectedID, 1, 2) = "FL" Then
                    ' IDs that do not start with "FL" go to the folder branch below. A file
                    ' without read rights shows warning A49, and the loop moves on to the next
                    ' row.
                    If FileFolderRight(strSelectedID, RIGHT.FREAD) Then
                        If IsFileFolderExist(strSelectedID.Substring(0)) = True Then


                            ' Only the first ten characters of the ID are passed. The result is
                            ' split on ">": index 0 is used as a server-side path and index 1 as
                            ' the file name under the local checkout or download folder. A result
                            ' without ">" makes index 1 throw, which ends in the outer catch.
                            strIDPath = GetPath(strSelectedID.Substring(0, 10), "N").ToString.Split(">")

                            ' A file checked out by the current user is opened straight from the
                            ' checkout folder with no download. A PDF also passes the path at
                            ' index 0 as the last argument, while other files pass an empty
                            ' string.
                            If IsCheckOut(strSelectedID) And IsCheckoutByMe(strSelectedID) Then
                                '//21 feb 06
                                If strIDPath(1).ToLower.EndsWith(".pdf") Then
                                    FileOpen(strCheckoutFilePath.ToString() & strIDPath(1).ToString, blnOpenwith, False, strIDPath(0))
                                Else
                                    FileOpen(strCheckoutFilePath.ToString() & strIDPath(1).ToString, blnOpenwith, False, "")
                                End If
                            Else

                                If objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                                    strFileName = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString
                                    ' For a linked row, the last extension is dropped and the one
                                    ' before it is kept. For example, "Plan.pdf.x" gives ".pdf",
                                    ' and "Plan.x" or "Plan" gives "", so only the linked server
                                    ' path is used.
                                    If InStr(strFileName, ".") Then strFileName = strFileName.Substring(0, strFileName.LastIndexOf("."))
                                    If InStr(strFileName, ".") Then
                                        strFileName = strFileName.Substring(strFileName.LastIndexOf("."))
                                    Else
                                        strFileName = ""
                                    End If

                                    strFilePath = strIDPath(0).ToString + strFileName
                                Else
                                    ' InStr returns a position, so any nonzero value counts as
                                    ' True. For an unlinked row the server path is the Path cell
                                    ' plus the last extension of Name, dot included: Name
                                    ' "Report.v2.docx" gives Path + ".docx". A name without a dot
                                    ' uses Path alone.
                                    If InStr(objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString, ".") Then

                                        strFilePath = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Path")).ToString + objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString.Substring(objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString.LastIndexOf("."))
                                    Else
                                        strFilePath = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Path")).ToString
                                    End If
                                End If


                                ' An earlier local copy is removed before downloading. Its
                                ' attributes are reset to Normal so a read-only copy can be
                                ' deleted, and any error from that step is ignored. If the delete
                                ' fails, warning A138 is shown and the download still goes ahead.
                                If IO.File.Exists(strDownloadPath.ToString & "\" & strIDPath(1).ToString) Then
                                    Try
                                        IO.File.SetAttributes(strDownloadPath.ToString & "\" & strIDPath(1).ToString, IO.FileAttributes.Normal)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        IO.File.Delete(strDownloadPath.ToString & "\" & strIDPath(1).ToString)
                                    Catch ex As Exception
                                        XtraMessageBox.Show(Message("A138"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End If
                                ' The request is "DOW5" followed by the server path and a closing
                                ' ">". The socket's source path and target name are then set, and
                                ' DownloadFile reads them.
                                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strFilePath.ToString() & ">")

                                mySocket.strSourcePhysicalPath = strFilePath.ToString
                                mySocket.strFileNamePath = strIDPath(1).ToString
                                ' On a failed download, Exit For skips this row's accessed-date
                                ' update and every remaining row, but the function still returns
                                ' True.
                                If mySocket.DownloadFile(False, False) = False Then
                                    Exit For
                                End If


                                '//17 Feb 06
                                If Not (objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Thumbnail")).ToString = "") And blnOpenwith = False And useDVPDFView = True Then

                                    Dim objfrmPreviewPdf As New frmPreviewPdf(strIDPath(1).ToString, 0, False)
                                    ' An error while the preview is shown only triggers
                                    ' OptimizeMemory. The form is disposed either way.
                                    Try
                                        objfrmPreviewPdf.ShowDialog()
                                    Catch ex As Exception
                                        OptimizeMemory()
                                    End Try
                                    objfrmPreviewPdf.Dispose()
                                Else
                                    FileOpen(strDownloadPath.ToString & "\" & strIDPath(1).ToString, blnOpenwith, True, "")

                                End If
                                ' The audit entry is named after the server path's file name
                                ' without its extension.
                                AddEvent(IO.Path.GetFileNameWithoutExtension(strFilePath), AuditEvent.FileShared, False)
                            End If
                            ' Every existing file row that passes the rights check gets its
                            ' accessed date stamped here, including checked-out files opened
                            ' without a download. Single quotes in the ID are doubled for the SQL
                            ' literal.
                            objDB.cmdExecuteNonQuery("Update container set FILEACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & strSelectedID.Replace("'", "''") & "'")
                            ' The grid cell gets a second GetServerDateTime reading, so it can
                            ' differ slightly from the value just written to the table.
                            objMain.gvActiveView.SetRowCellValue(selRows(i), "Accessed Date", GetServerDateTime)
                        Else
                            ' A missing file shows warning A156 and returns at once, so later
                            ' selected rows are not processed.
                            XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return True
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                Else
                    ' An empty ID moves focus to the parent tree node and refills the tab page.
                    ' Otherwise the folder is opened from the focused row's Path, not from the
                    ' loop's row, and its accessed date is updated.
                    Dim objMCDBXclass As New clsGrid

                    If strSelectedID = "" Then
                        objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FocusedNode.ParentNode
                        objMain.FillTabPage()
                    Else
                        FolderOpenByPath(objMain.trvExplorer.FocusedNode, objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path")))
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & strSelectedID.Replace("'", "''") & "'")
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function
#End Region ' Call Open

#Region " Open file by socket  "
    ''' <summary>
    ''' Downloads the selected files without opening them. It returns False as soon as one download
    ''' fails, and skips missing files without any message. When blngrdvw is False, folder rows are
    ''' ignored instead of navigating the tree.
    ''' </summary>
    Public Shared Function FileOpen_byGallatra(Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blngrdvw As Boolean = True) As Boolean
        Try
            Dim selRows As Array = objMain.gvActiveView.GetSelectedRows
            Dim i As Int16
            Dim strFilePath As String
            Dim strIDPath() As String
            Dim strFilePath_for_FileFolderProh As String
            Dim strFileName As String
            Dim strExtName As String
            For i = 0 To selRows.Length - 1
                Dim strSelectedID As String

                If objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                    strSelectedID = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("LinkTo")).ToString
                Else
                    strSelectedID = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("ID")).ToString

                End If


                If Mid(strSelectedID, 1, 2) = "FL" Then
                    If FileFolderRight(strSelectedID, RIGHT.FREAD) Then
                        If IsFileFolderExist(strSelectedID.Substring(0)) = True Then


                            ' As in FileOpen, index 0 of the split GetPath result is the server
                            ' path for linked rows and index 1 is the local file name. The same
                            ' ten-character ID trim applies.
                            strIDPath = GetPath(strSelectedID.Substring(0, 10), "N").ToString.Split(">")

                            If objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                                strFileName = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString
                                ' The same extension rule as FileOpen applies: the last extension
                                ' of a linked name is dropped and the one before it is appended to
                                ' the linked server path.
                                If InStr(strFileName, ".") Then strFileName = strFileName.Substring(0, strFileName.LastIndexOf("."))
                                If InStr(strFileName, ".") Then
                                    strFileName = strFileName.Substring(strFileName.LastIndexOf("."))
                                Else
                                    strFileName = ""
                                End If
                                strFilePath = strIDPath(0).ToString + strFileName
                            Else
                                If InStr(objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString, ".") Then

                                    strFilePath = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Path")).ToString + objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString.Substring(objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Name")).ToString.LastIndexOf("."))
                                Else
                                    strFilePath = objMain.gvActiveView.GetRowCellValue(selRows(i), objMain.gvActiveView.Columns("Path")).ToString
                                End If
                            End If


                            ' There is no checkout check and no removal of an old local copy;
                            ' every file row is requested from the server.
                            mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strFilePath.ToString() & ">")

                            mySocket.strSourcePhysicalPath = strFilePath.ToString
                            mySocket.strFileNamePath = strIDPath(1).ToString
                            'Showing Other errors -->Added Option for removing the exclamation mark from the error message.
                            If mySocket.DownloadFile(False, False) = False Then
                                Return False
                            End If
                            ' Only an audit event is recorded here. No accessed date is written
                            ' for files or folders in this method.
                            AddEvent(IO.Path.GetFileNameWithoutExtension(strFilePath), AuditEvent.FileShared, False)

                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                Else


                    Dim objMCDBXclass As New clsGrid
                    If blngrdvw Then


                        If strSelectedID = "" Then
                            objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FocusedNode.ParentNode
                            objMain.FillTabPage()
                        Else
                            FolderOpenByPath(objMain.trvExplorer.FocusedNode, objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("Path")))
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function
#End Region ' Call file open by socket

#Region " File Open "
    ''' <summary>
    ''' Win32 GetDriveTypeA, ANSI form. It takes a root path string and returns the drive type as an
    ''' integer code.
    ''' </summary>
    Public Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer

    ''' <summary>
    ''' Upper bound 5, so the array holds six entries.
    ''' </summary>
    Private Shared rmDrives(5) As String
    Private Shared blnShowOWMsg As Boolean = False
#End Region 'File Open

End Class
End Namespace
