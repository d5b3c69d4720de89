' Menu and toolbar handlers on the main form. They toggle the find panel, open the service-log,
' static-list and conflict-search dialogs, start a PPTX conversion, and change the profile of
' selected files. For a profile change, file IDs are gathered into a one-column table: folders
' (IDs starting with "FD") are expanded recursively through GetFileIdsFromFolder. The table goes
' to the profile dialog, and the explorer tab is refreshed afterwards. Each handler logs
' exceptions to the client log instead of letting them escape.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports System.IO
Imports System.DirectoryServices.AccountManagement
Imports DevExpress.XtraRichEdit.Fields
Imports DevExpress.Pdf.Native.BouncyCastle.Utilities.Collections
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar.ViewInfo
Imports DevExpress.XtraReports.Parameters
Imports ZenriMex.DVSearch
Imports DevExpress.XtraBars
Imports DVCommon

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub tbtnShowFindPanel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnShowFindPanel.ItemClick
        Try
            ' The search tree is toggled only while it holds focus; in every other case the active
            ' grid view's find panel is toggled.
            If trvSearch.ContainsFocus Then
                If trvSearch.IsFindPanelVisible Then
                    ' AlwaysVisible is cleared first so the panel is not kept on screen after
                    ' hiding.
                    trvSearch.OptionsFind.AlwaysVisible = False
                    trvSearch.HideFindPanel()
                Else
                    trvSearch.Focus()
                    trvSearch.ShowFindPanel()
                End If
            Else
                If gvActiveView.IsFindPanelVisible Then
                    gvActiveView.OptionsFind.AlwaysVisible = False
                    gvActiveView.HideFindPanel()
                Else
                    gvActiveView.Focus()
                    gvActiveView.ShowFindPanel()
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub mnuAIServiceLog_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAIServiceLog.ItemClick
        Try
            ' Only administrators may open the log; everyone else gets message A49.
            If blnIsAdmin = True Then
                Dim frm As New frmAIServiceLog
                frm.ShowDialog()
                ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
                frm.Dispose()
            Else
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub submnuCnvrtPptx_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuCnvrtPptx.ItemClick
        Try
            ' Passes the target format as a string.
            ConvertPDFTo("PPTX")
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub popmnuChangeProfile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuChangeProfile.ItemClick, mnuChangeProfile.ItemClick
        Try
            ' One string column holds the collected file IDs; its first row later becomes the
            ' dialog's initial file.
            Dim dtFiles As New DataTable
            dtFiles.Columns.Add("FILEID", GetType(String))
            ' The flag picks the source: the focused explorer tree node, or the grid's selected
            ' rows.
            If blnClickOnGrid = False Then
                ' The folder ID is the last segment of the node's PATH. Only "FD" nodes are
                ' expanded, so any other node leaves the table empty and no dialog opens.
                If System.IO.Path.GetFileName(Me.trvExplorer.FocusedNode(Me.trvExplorer.Columns("PATH").ToString)).StartsWith("FD") Then
                    GetFileIdsFromFolder(System.IO.Path.GetFileName(Me.trvExplorer.FocusedNode(Me.trvExplorer.Columns("PATH").ToString)), dtFiles)
                End If
                If dtFiles.Rows.Count > 0 Then
                    Dim objChangeProfile As New frmChangeProfile(dtFiles.Rows(0)("FILEID").ToString, dtFiles)
                    objChangeProfile.ShowDialog()
                    objChangeProfile.Dispose()
                End If
            Else
                If gvActiveView.GetSelectedRows.Count > 0 Then
                    For Each rowHandle In gvActiveView.GetSelectedRows
                        ' A folder row is expanded into its files, while any other row is treated
                        ' as a file ID. For example, selecting one folder holding two files plus
                        ' one file yields three rows.
                        If gvActiveView.GetRowCellValue(rowHandle, "ID").ToString.StartsWith("FD") Then
                            GetFileIdsFromFolder(gvActiveView.GetRowCellValue(rowHandle, "ID").ToString, dtFiles)
                        Else
                            dtFiles.Rows.Add(gvActiveView.GetRowCellValue(rowHandle, "ID").ToString)
                        End If
                    Next
                End If
                If dtFiles.Rows.Count > 0 Then
                    Dim objChangeProfile As New frmChangeProfile(dtFiles.Rows(0)("FILEID").ToString, dtFiles)
                    objChangeProfile.ShowDialog()
                    objChangeProfile.Dispose()
                End If
            End If

            ' Runs even when no dialog was shown, so the explorer view is always refilled.
            setModuleContext("Explorer")
            FillTabPage()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the FILEIDs of all non-deleted files in this folder and, recursively, in every
    ''' non-deleted subfolder, appending them to dtFiles. On an error the failure is logged and the
    ''' exception is passed on to the caller.
    ''' </summary>
    Private Function GetFileIdsFromFolder(ByVal folderId As String, ByRef dtFiles As DataTable) As DataTable
        Try
            Dim dtFileIds As New DataTable
            Dim dtFolderIds As New DataTable
            ' Single quotes are doubled so the ID stays inside the SQL string literal.
            dtFileIds = objDB.cmdDataTable("SELECT FILEID,FOLDERID,FILENAME,FILEDESC,FILESIZE,LINKTO,CHECKOUTFLG FROM CONTAINER WHERE FOLDERID ='" & Replace(folderId, "'", "''") & "' AND FILEDELETEFLAG <> 'Y'")
            For Each row As DataRow In dtFileIds.Rows
                ' Rows with an empty FILEID are skipped.
                If Not row("FILEID").ToString = "" Then
                    dtFiles.Rows.Add(row("FILEID").ToString)
                End If
            Next
            ' Subfolders are the folders whose FOLDERHEADER equals this folder's ID.
            dtFolderIds = objDB.cmdDataTable("SELECT FOLDERID,FOLDERHEADER, FOLDERNAME,FOLDERDESC FROM FOLDERSTRUCTURE WHERE FOLDERHEADER ='" & Replace(folderId, "'", "''") & "' AND FOLDERDELETEFLAG <> 'Y'")
            For Each row As DataRow In dtFolderIds.Rows
                ' The return value is ignored; results build up in the shared dtFiles. Recursion
                ' depth follows folder nesting, and duplicate IDs are not removed.
                GetFileIdsFromFolder(row("FOLDERID"), dtFiles)
            Next

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            ' Rethrowing lets the calling handler's own catch log the error again and skip the
            ' dialog.
            Throw
        End Try
    End Function

    Private Sub tbtnStaticList_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnStaticList.ItemClick, mnuAddStaticWF.ItemClick, mnuViewStaticWF.ItemClick
        Try
            Dim frm As frmStaticListEdit = New frmStaticListEdit()
            ' Three menu items open the same editor modelessly, so it is not disposed here.
            frm.Show()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub tbtnConflictCheck_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnConflictCheck.ItemClick, mnuCOISearch.ItemClick
        Try
            Dim frm As frmCOISearch
            frm = New frmCOISearch
            ' Shown modally and disposed once closed.
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

End Class
