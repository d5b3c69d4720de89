' Runs the shared-space commands of the main form. It shares grid items or items picked in an
' OpenVault dialog, edits and deletes shared-space records, switches between the shared-with-me
' and shared-by-me views, and moves through the shared-space breadcrumb. The sharing handlers take
' each item ID from the last backslash segment of its path. They keep an ID only if the user is an
' admin, has the CHANGESECURITY right on it or is returned by DBO.GET_OWNER, and pass the kept
' IDs, each followed by ♠, to frmSharedSpace. The view and breadcrumb handlers set
' SharedSpaceSelectedFolderID, SharedWithMEID, SharedByMEID, blnrefillsharedspace, preNode and
' blnClickOnGrid around FillTabPage. Each non-empty method sends any exception to WriteLogError.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports System.IO
Imports System.Net.Mail
Imports System.Security.Principal
Imports System.ServiceProcess
Imports DevExpress.Charts.Model
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraTreeList.Nodes
Imports MelranexBL.MelranexLuceneServerIndexing
Imports DVCommon.ModMain
Imports TwoFactorAuth.Net
Imports System.Web
Imports DevExpress.XtraCharts.Printing


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub btbnShareDocument_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btbnShareDocument.ItemClick
        Try
            Dim strFileName As String = System.IO.Path.GetFileName(gvActiveView.GetFocusedRowCellValue("PATH").ToString)
            strFileName = System.IO.Path.GetFileName(strFileName)
            Dim blnAllowShareDocument As Boolean = True
            Dim strFileNames As String = ""
            Dim arrFileNames As New ArrayList
            Dim arrFolderIDs As New ArrayList
            ' Only selected rows whose DOCTYPE is "0" are gathered; other selected rows are
            ' ignored, so a selection made only of other types gives an empty list and ends at the
            ' message below.
            For i As Integer = 0 To gvActiveView.GetSelectedRows.Count - 1
                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "DOCTYPE").ToString() = "0" Then
                    arrFileNames.Add(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "PATH").ToString())
                End If
            Next
            If arrFileNames.Count = 0 Then
                XtraMessageBox.Show(Message("SS_5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                If arrFileNames.Count = 1 Then
                    ' The ID is the last backslash segment of the stored path, so "X\Y\Z" gives
                    ' "Z". The one-item case skips the already-shared check used for several
                    ' items. An existing share is opened for editing instead.
                    Dim strFolderID = arrFileNames(0).ToString().Split("\").Last().ToString()
                    ' OrElse short-circuits, so the rights query and the owner query run only when
                    ' the cheaper checks before them fail. Single quotes are doubled before the ID
                    ' goes into the SQL text.
                    If ISADMIN OrElse FileFolderRight((strFolderID), MainModule.RIGHT.CHANGESECURITY, strUserId) OrElse objDB.cmdExecuteScalar("SELECT DBO.GET_OWNER('" & strFolderID.Replace("'", "''") & "')") = strUserId Then
                        Dim pFileFolderId As String = objDB.cmdExecuteScalar("SELECT SHAREDSPACEID FROM SHARED_SPACE WHERE FILEFOLDERID='" & (arrFileNames(0).ToString().Split("\").Last()).ToString().Replace("'", "''") & "'").ToString()
                        ' A SHAREDSPACEID starting with "SS" means a share record was found for
                        ' this item, and the dialog opens it in EditMode. Any other value falls
                        ' through to creating a new share for the single ID.
                        If pFileFolderId.ToString().StartsWith("SS") Then
                            Dim objfrm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.EditMode, "", pFileFolderId)
                            If objfrm.ShowDialog() = DialogResult.OK Then
                                FillTabPage()
                            End If
                        Else
                            ' The lone ID is followed by the same ♠ separator used for multi-item
                            ' lists, so frmSharedSpace always receives the same list format.
                            Dim objFrm1 As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.NewMode, (arrFileNames(0).ToString().Split("\").Last()).ToString() & "♠", "")
                            If objFrm1.ShowDialog() = DialogResult.OK Then
                                FillTabPage()
                                ' The refill flag is set after FillTabPage here and only when a
                                ' new share is made. The edit branch above leaves it alone.
                                blnrefillsharedspace = True
                            End If
                        End If

                        Exit Sub
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Else
                    ' Items the user may not share are left out of the list and lower the flag,
                    ' but any item that already has a SHARED_SPACE row stops the whole command.
                    ' This happens even if earlier items passed.
                    For i As Integer = 0 To arrFileNames.Count - 1
                        strFileName = System.IO.Path.GetFileName(arrFileNames(i).ToString())
                        If ISADMIN OrElse FileFolderRight(strFileName, MainModule.RIGHT.CHANGESECURITY, strUserId) OrElse objDB.cmdExecuteScalar("SELECT DBO.GET_OWNER('" & strFileName.Replace("'", "''") & "')") = strUserId Then
                            strFileNames = strFileNames + strFileName + "♠"
                        Else
                            blnAllowShareDocument = False
                        End If
                        If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM SHARED_SPACE WHERE FILEFOLDERID='" & strFileName.Replace("'", "''") & "'").ToString() <> "0" Then
                            XtraMessageBox.Show(Message("SS_4"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next
                    ' And evaluates both sides. Because every allowed item adds to strFileNames,
                    ' an empty list already means no item passed. When only some passed, the
                    ' dialog opens with just those, and no warning is shown in this path.
                    If blnAllowShareDocument = False And strFileNames = "" Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        Dim objfrm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.NewMode, strFileNames, "")
                        If objfrm.ShowDialog() = DialogResult.OK Then
                            FillTabPage()
                            blnrefillsharedspace = True
                        End If
                        Exit Sub
                    End If

                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub popupSharedSpace_BeforePopup(sender As Object, e As CancelEventArgs) Handles popupSharedSpace.BeforePopup
        Try
            ' A barSharedSpace Tag of "0" shows only the request item. Any other tag shows edit
            ' and delete instead, so the two groups are never visible together.
            If objMain.barSharedSpace.Tag = "0" Then
                tbtnSharedSpaceRequest.Visibility = BarItemVisibility.Always
                tbtnSharedSpaceEdit.Visibility = BarItemVisibility.Never
                tbtnSharedSpaceDelete.Visibility = BarItemVisibility.Never
            Else
                tbtnSharedSpaceRequest.Visibility = BarItemVisibility.Never
                tbtnSharedSpaceEdit.Visibility = BarItemVisibility.Always
                tbtnSharedSpaceDelete.Visibility = BarItemVisibility.Always
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSharedSpaceDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSharedSpaceDelete.ItemClick
        Try
            ' The record to delete is found by the ID given to the constructor. The other fields
            ' are blanked and the expiry is set to now before DeleteMode is applied. The object is
            ' disposed before the grid is refilled.
            Dim objSharedSpace As New MelranexBL.MelranexSharedSpaceLink.SharedSpace(gvActiveView.GetFocusedRowCellValue("SHAREDSPACEID").ToString())
            objSharedSpace.FILEFOLDERID = ""
            objSharedSpace.SHAREDWITH = ""
            objSharedSpace.SHAREDBY = ""
            objSharedSpace.ACCESSRIGHTS = ""
            objSharedSpace.EXPIRYDATE = Date.Now
            objSharedSpace.SaveSharedSpace(MelranexBL.SharedSpaceSaveMode.DeleteMode, objSharedSpace)
            objSharedSpace.Dispose()
            FillTabPage()

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSharedSpaceEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSharedSpaceEdit.ItemClick
        Try
            ' A negative focused row handle means no data row is focused, and then the click does
            ' nothing and shows no message.
            If gvActiveView.FocusedRowHandle >= 0 Then
                'Check for right
                If Applicationright(APPRIGHT.CREATEPUBLICLINKS) Then
                    Dim strsharedspaceid As String = gvActiveView.GetFocusedRowCellValue("SHAREDSPACEID").ToString()
                    Dim objFrm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.EditMode, "", strsharedspaceid)
                    If (objFrm.ShowDialog() = DialogResult.OK) Then
                        FillTabPage()
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSharedSpaceRequest_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSharedSpaceRequest.ItemClick

    End Sub

    Private Sub btbnSharedNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btbnSharedNew.ItemClick
        Try
            ' arrIDPath and arrNamePath are parallel lists filled by the picker, so every removal
            ' below must happen at the same index in both.
            Dim objOpenvault As New OpenVault.frmOpenvault(strUserId, "RELATION", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            Dim blnAllowShareDocument As Boolean = True
            Dim strFileNames As String = ""
            If objOpenvault.ShowDialog = DialogResult.OK Then
                Dim blnRemoved As Boolean = True
                ' RemoveAt shifts the later items while the For bound stays fixed, so after each
                ' removal the scan restarts from the start. It repeats until a full pass removes
                ' nothing. An item survives if its file name starts with "FD" or its CONTAINER
                ' DOCUMENTTYPE is "0".
                Do While blnRemoved
                    blnRemoved = False
                    For i As Integer = 0 To objOpenvault.arrIDPath.Count - 1
                        If Not System.IO.Path.GetFileName(objOpenvault.arrIDPath(i)).ToString().StartsWith("FD") AndAlso CStr(objDB.cmdExecuteScalar("SELECT DOCUMENTTYPE FROM CONTAINER WHERE FILEID='" & System.IO.Path.GetFileName(objOpenvault.arrIDPath(i)).Replace("'", "''") & "'")) <> "0" Then
                            objOpenvault.arrIDPath.RemoveAt(i)
                            objOpenvault.arrNamePath.RemoveAt(i)
                            blnRemoved = True
                            Exit For
                        End If
                    Next
                Loop
                If objOpenvault.arrIDPath.Count = 0 Then
                    XtraMessageBox.Show(Message("SS_5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' The same per-item rule applies here: items without rights are dropped from
                    ' the list, and an item already in SHARED_SPACE ends the command.
                    For i As Integer = 0 To objOpenvault.arrIDPath.Count - 1
                        Dim strFileName As String = objOpenvault.arrIDPath(i).ToString().Split("\").Last()
                        If ISADMIN OrElse FileFolderRight(strFileName, MainModule.RIGHT.CHANGESECURITY, strUserId) OrElse objDB.cmdExecuteScalar("SELECT DBO.GET_OWNER('" & strFileName.Replace("'", "''") & "')") = strUserId Then
                            strFileNames = strFileNames & strFileName + "♠"
                        Else
                            blnAllowShareDocument = False
                        End If
                        If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM SHARED_SPACE WHERE FILEFOLDERID='" & strFileName.Replace("'", "''") & "'").ToString() <> "0" Then
                            XtraMessageBox.Show(Message("SS_4"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next
                    ' The message shows only when no picked item passed. Otherwise the dialog
                    ' opens with the allowed IDs and the warning comes only after the dialog is
                    ' confirmed.
                    If blnAllowShareDocument = False And strFileNames = "" Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        Dim objfrm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.NewMode, strFileNames, "")
                        If objfrm.ShowDialog() = DialogResult.OK Then
                            ' The user is warned only after a successful save that some picked
                            ' items were left out for lack of rights.
                            If blnAllowShareDocument = False Then
                                XtraMessageBox.Show(Message("SS_3"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If

                            ' This view refreshes through the menu refresh handler, called with no
                            ' sender or arguments, rather than FillTabPage.
                            mnuRefresh_ItemClick(Nothing, Nothing)
                        End If
                        Exit Sub
                    End If
                End If
            Else
                ' When the picker is cancelled, the main form's own DialogResult is set to Cancel.
                DialogResult = DialogResult.Cancel
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same right check as the context-menu edit, but refreshes through
    ''' mnuRefresh_ItemClick instead of FillTabPage.
    ''' </summary>
    Private Sub btbnSharedEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btbnSharedEdit.ItemClick
        Try
            If gvActiveView.FocusedRowHandle >= 0 Then
                'Check for right
                If Applicationright(APPRIGHT.CREATEPUBLICLINKS) Then
                    Dim strsharedspaceid As String = gvActiveView.GetFocusedRowCellValue("SHAREDSPACEID").ToString()
                    Dim objFrm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.EditMode, "", strsharedspaceid)
                    If (objFrm.ShowDialog() = DialogResult.OK) Then
                        mnuRefresh_ItemClick(Nothing, Nothing)
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub btbnSharedDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btbnSharedDelete.ItemClick
        Try
            ' AndAlso keeps the confirmation from showing when no row is focused. One answer
            ' covers every selected row.
            If gvActiveView.FocusedRowHandle >= 0 AndAlso XtraMessageBox.Show(Message("A14") & " Shared Space?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Dim arrSelectedItem = gvActiveView.GetSelectedRows()
                For index = 0 To arrSelectedItem.Length - 1
                    Dim objSharedSpace As New MelranexBL.MelranexSharedSpaceLink.SharedSpace
                    ' Each selected row becomes its own SharedSpace object built from the grid
                    ' columns. The item ID is read from the ID column.
                    objSharedSpace.SHAREDSPACEID = gvActiveView.GetRowCellValue(arrSelectedItem(index), "SHAREDSPACEID").ToString()
                    objSharedSpace.FILEFOLDERID = gvActiveView.GetRowCellValue(arrSelectedItem(index), "ID").ToString()
                    objSharedSpace.SHAREDWITH = gvActiveView.GetRowCellValue(arrSelectedItem(index), "SHAREDWITH").ToString()
                    objSharedSpace.SHAREDBY = gvActiveView.GetRowCellValue(arrSelectedItem(index), "SHAREDBY").ToString()
                    objSharedSpace.ACCESSRIGHTS = gvActiveView.GetRowCellValue(arrSelectedItem(index), "ACCESSRIGHTS").ToString()
                    objSharedSpace.EXPIRYDATE = Date.Now
                    ' This overwrites the SHAREDBY value just read from the row, so every request
                    ' carries the current user as SHAREDBY.
                    objSharedSpace.SHAREDBY = strUserId
                    ' In the shared-with-me view rows are saved in DestroyMode, and otherwise in
                    ' DeleteMode. The button caption is switched the same way by the view toggles
                    ' below.
                    If tbtnSSWithMe.Down Then
                        objSharedSpace.SaveSharedSpace(MelranexBL.SharedSpaceSaveMode.DestroyMode, objSharedSpace)
                    Else
                        objSharedSpace.SaveSharedSpace(MelranexBL.SharedSpaceSaveMode.DeleteMode, objSharedSpace)
                    End If

                Next
                ' The refresh runs once after all selected rows are processed, not once per row.
                mnuRefresh_ItemClick(Nothing, Nothing)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub brdSharedSpace_Properties_SelectedNodeChanged(sender As Object, e As BreadCrumbSelectedNodeChangedEventArgs) Handles brdSharedSpace.SelectedNodeChanged
        Try
            'Prevent node change on doubleclick of grid
            If blnPreventEventOnGridDoubleClick Or blnNodesClear Or e.OldNode Is Nothing Then Exit Sub

            ' A node tagged "HOME" or "0" returns to the top level. All three folder IDs are
            ' cleared, the breadcrumb is hidden and the shared-space toolbar is shown again before
            ' the refill.
            If e.NewNode.Tag = "HOME" Or e.NewNode.Tag = "0" Then
                StandaloneBarDockControlSharedSpace.Visible = True
                StandaloneBarDockControlSharedSpace.BringToFront()
                SharedSpaceSelectedFolderID = ""
                SharedWithMEID = ""
                SharedByMEID = ""
                brdSharedSpace.Visible = False
                blnrefillsharedspace = True
                preNode = trvExplorer.FocusedNode
                FillTabPage()
                ' Menu state is refreshed from the explorer's focused node only when returning to
                ' the top level, not when entering a folder.
                MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                blnClickOnGrid = True
            Else
                ' The node tag is the folder to list. It is also stored in the ID that matches the
                ' pressed view toggle, leaving the other view's ID as it was.
                SharedSpaceSelectedFolderID = e.NewNode.Tag
                If tbtnSSWithMe.Down Then
                    SharedWithMEID = e.NewNode.Tag
                Else
                    SharedByMEID = e.NewNode.Tag
                End If
                blnrefillsharedspace = True
                preNode = trvExplorer.FocusedNode
                FillTabPage()
                blnClickOnGrid = True
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSharedWithMe_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSharedWithMe.ItemClick
        Try

            ' Besides resetting folder navigation and refilling, this view renames delete to the
            ' SS_Remove caption and disables creating and editing shares.
            btbnSharedDelete.Caption = My.Resources.Resources.SS_Remove
            btbnSharedNew.Enabled = False
            btbnSharedEdit.Enabled = False
            StandaloneBarDockControlSharedSpace.Visible = True
            StandaloneBarDockControlSharedSpace.BringToFront()
            SharedSpaceSelectedFolderID = ""
            SharedWithMEID = ""
            SharedByMEID = ""
            brdSharedSpace.Visible = False
            blnrefillsharedspace = True
            preNode = trvExplorer.FocusedNode
            FillTabPage()
            blnClickOnGrid = True

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSharedByMe_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSharedByMe.ItemClick
        Try

            ' Unlike the shared-with-me handler, this one does not change the shared-space
            ' toolbar's visibility. It re-enables creating and editing and restores the
            ' DELETEATTACHMENTS caption.
            btbnSharedDelete.Caption = My.Resources.Resources.DELETEATTACHMENTS
            btbnSharedNew.Enabled = True
            btbnSharedEdit.Enabled = True
            SharedSpaceSelectedFolderID = ""
            SharedWithMEID = ""
            SharedByMEID = ""
            brdSharedSpace.Visible = False
            blnrefillsharedspace = True
            preNode = trvExplorer.FocusedNode
            FillTabPage()
            blnClickOnGrid = True

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Public Sub ResetBreadCrumbNode()
        Try
            ' blnNodesClear is raised only while the nodes are cleared, so the breadcrumb handler
            ' ignores the selection changes that clearing causes.
            blnNodesClear = True
            objMain.brdSharedSpace.Properties.Nodes.Clear()
            blnNodesClear = False
            ' The breadcrumb is rebuilt with one Home node whose "HOME" tag is what the breadcrumb
            ' handler checks for.
            Dim NodeHome As New BreadCrumbNode("Home")
            NodeHome.Tag = "HOME"
            NodeHome.PopulateOnDemand = False
            objMain.brdSharedSpace.Properties.Nodes.Add(NodeHome)
            ' This selection happens after the flag is lowered, so only the handler's other
            ' guards, including the missing-old-node check, decide whether it reacts.
            objMain.brdSharedSpace.Properties.SelectedNode = NodeHome
        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSSWithMe_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSSWithMe.ItemClick
        Try
            ' The other toggle is released and this one is forced down, so a second click on it
            ' cannot leave neither view selected.
            tbtnSSByMe.Down = False
            If Not tbtnSSWithMe.Down Then tbtnSSWithMe.Down = True
            btbnSharedDelete.Caption = My.Resources.Resources.SS_Remove
            btbnSharedNew.Enabled = False
            btbnSharedEdit.Enabled = False
            StandaloneBarDockControlSharedSpace.Visible = True
            StandaloneBarDockControlSharedSpace.BringToFront()
            SharedSpaceSelectedFolderID = ""
            SharedWithMEID = ""
            SharedByMEID = ""
            brdSharedSpace.Visible = False
            blnrefillsharedspace = True
            preNode = trvExplorer.FocusedNode
            FillTabPage()
            blnClickOnGrid = True

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub

    Private Sub tbtnSSByMe_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSSByMe.ItemClick
        Try
            tbtnSSWithMe.Down = False
            ' This mirrors the shared-with-me toggle: only one of the two toggles stays down. The
            ' delete button's mode later depends on which one is down.
            If Not tbtnSSByMe.Down Then tbtnSSByMe.Down = True
            btbnSharedDelete.Caption = My.Resources.Resources.DELETEATTACHMENTS
            btbnSharedNew.Enabled = True
            btbnSharedEdit.Enabled = True
            SharedSpaceSelectedFolderID = ""
            SharedWithMEID = ""
            SharedByMEID = ""
            brdSharedSpace.Visible = False
            blnrefillsharedspace = True
            preNode = trvExplorer.FocusedNode
            FillTabPage()
            blnClickOnGrid = True

        Catch ex As Exception
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub
    Private Sub tbtnDefaultSiteURL_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDefaultSiteURL.ItemClick
        Try
            ' The check uses blnIsAdmin, while the sharing rights checks above use ISADMIN.
            If blnIsAdmin Then
                Dim objDefaultSiteURLFrm As New frmDefaultSiteURL
                ' The form is opened modeless with Show, so the main form stays usable while it is
                ' open.
                objDefaultSiteURLFrm.Show()
            Else
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Unlike the other handlers, this one also shows the full exception text to the user
            ' before logging it.
            MessageBox.Show(ex.ToString)
            WriteLogError(LogLocation.Both, ex)
        End Try
    End Sub
End Class
