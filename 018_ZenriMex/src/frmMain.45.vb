Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's trees: the cabinet tree's mouse, keys, dragging and drops; the folder search
''' box and its result tree; the saved searches (run, edit, refine, save, delete) and the search
''' commands; the task tree, the document's task panel and switching between explorer and tasks.
''' </summary>
Partial Public Class frmMain

    ''' <summary>The node a left button went down on (a drag of it starts once the mouse moves far enough).</summary>
    Private nodDragStart As TreeListNode
    Private ptTreeDown As Point

#Region " The cabinet tree "
    ''' <summary>
    ''' A button down on the tree: the tree has the last click. A right click chooses the node under
    ''' the mouse for its menu without filling the grid (the grid keeps showing preNode).
    ''' </summary>
    Private Sub trvExplorer_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvExplorer.MouseDown
        blnClickOnGrid = False
        Dim hi As TreeListHitInfo = trvExplorer.CalcHitInfo(e.Location)
        nodDragStart = Nothing
        If hi.Node Is Nothing Then Exit Sub
        If e.Button = MouseButtons.Right Then
            If trvExplorer.FocusedNode IsNot Nothing Then preNode = trvExplorer.FocusedNode
            blnLockFocusChange = True
            Try
                trvExplorer.SetFocusedNode(hi.Node)
            Finally
                blnLockFocusChange = False
            End Try
        ElseIf e.Button = MouseButtons.Left Then
            nodDragStart = hi.Node
            ptTreeDown = e.Location
            ' The node shown before another tab (a search's) was chosen: chosen again, its place is shown again.
            If hi.Node Is trvExplorer.FocusedNode AndAlso CStr(tcmain.SelectedTabPage.Tag & "") <> CStr(hi.Node("PATH")) Then FillTabPage()
        End If
    End Sub

    ''' <summary>A right click shows the tree's menu for the node (its commands by the node's kind and rights).</summary>
    Private Sub trvExplorer_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvExplorer.MouseUp
        nodDragStart = Nothing
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim hi As TreeListHitInfo = trvExplorer.CalcHitInfo(e.Location)
        If hi.Node Is Nothing Then Exit Sub
        MenuOnKeyUp(hi.Node, "E")
        PopupTreeList.ShowPopup(trvExplorer.PointToScreen(e.Location))
    End Sub

    ''' <summary>Dragging a cabinet's folder: it can be dropped on another folder (moved, or copied with Ctrl) or on the grid.</summary>
    Private Sub trvExplorer_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvExplorer.MouseMove
        If nodDragStart Is Nothing OrElse e.Button <> MouseButtons.Left Then Exit Sub
        If Math.Abs(e.X - ptTreeDown.X) < SystemInformation.DragSize.Width AndAlso Math.Abs(e.Y - ptTreeDown.Y) < SystemInformation.DragSize.Height Then Exit Sub
        Dim node As TreeListNode = nodDragStart
        nodDragStart = Nothing
        If Not CStr(node.Tag).StartsWith("FD") Then Exit Sub
        preNode = trvExplorer.FocusedNode
        trvExplorer.DoDragDrop(node, DragDropEffects.Move Or DragDropEffects.Copy)
    End Sub

    ''' <summary>
    ''' A drop on a cabinet or folder of the tree: a folder of the tree, the grid's rows, files of the
    ''' computer or mails go into it (clsFile's paste, to that folder); the tree and the grid follow.
    ''' </summary>
    Private Sub trvExplorer_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles trvExplorer.DragDrop
        Dim nodShown As TreeListNode = preNode
        Try
            Dim hi As TreeListHitInfo = trvExplorer.CalcHitInfo(trvExplorer.PointToClient(New Point(e.X, e.Y)))
            Dim nodTarget As TreeListNode = hi.Node
            If nodTarget Is Nothing OrElse e.Effect = DragDropEffects.None OrElse TreeNodeId(nodTarget) = "" Then Exit Sub
            blnDragOrCopy = True
            blnFlagDragCopy = (e.Effect = DragDropEffects.Copy)
            blnClickOnGrid = False
            ReDim clsFile.copyStr(0)
            If e.Data.GetDataPresent(GetType(TreeListNode)) Then
                Dim nodDrag As TreeListNode = CType(e.Data.GetData(GetType(TreeListNode)), TreeListNode)
                If Not blnFlagDragCopy AndAlso XtraMessageBox.Show(Message("A332"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                arrDragDropList.Clear()
                arrDragDropList.Add(CStr(nodDrag("PATH")))
                cutNode = If(blnFlagDragCopy, Nothing, nodDrag.ParentNode)
            ElseIf e.Data.GetDataPresent("MelranexFormat") Then
                If arrDragDropList.Count = 0 Then Exit Sub
                If Not blnFlagDragCopy AndAlso XtraMessageBox.Show(Message("A332"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
                cutNode = If(blnFlagDragCopy, Nothing, nodShown)
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) Then
                clsFile.copyStr = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ElseIf e.Data.GetDataPresent("FileGroupDescriptorW") AndAlso e.Data.GetDataPresent("FileContents") Then
                IO.Directory.CreateDirectory(dropLocation)
                Dim strName As String = GetFileNameFromDescriptorW(e.Data)
                If String.IsNullOrEmpty(strName) Then Exit Sub
                Dim strFile As String = IO.Path.Combine(dropLocation, strName)
                Using content As IO.Stream = CType(e.Data.GetData("FileContents", True), IO.Stream)
                    Using fs As New IO.FileStream(strFile, IO.FileMode.Create)
                        content.CopyTo(fs)
                    End Using
                End Using
                clsFile.copyStr = New String() {strFile}
            Else
                Exit Sub
            End If
            blnLockFocusChange = True
            Try
                trvExplorer.SetFocusedNode(nodTarget)
            Finally
                blnLockFocusChange = False
            End Try
            clsFile.FilePaste()
            RefreshTree(nodTarget)
            EditHashTable(TreeNodeId(nodTarget), True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            blnDragOrCopy = False
            blnFlagDragCopy = False
            If nodShown IsNot Nothing AndAlso trvExplorer.FocusedNode IsNot nodShown Then
                trvExplorer.SetFocusedNode(nodShown)
            Else
                mnuRefresh_ItemClick(Nothing, Nothing)
            End If
        End Try
    End Sub

    ''' <summary>Keys of the tree: F5 reads it again, Delete and F2 delete and rename, moving through it the menus follow.</summary>
    Private Sub trvExplorer_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles trvExplorer.KeyUp
        If blnRename Then Exit Sub
        blnClickOnGrid = False
        Select Case e.KeyCode
            Case Keys.F5
                RefreshTree(trvExplorer.FocusedNode)
                mnuRefresh_ItemClick(Nothing, Nothing)
            Case Keys.Delete
                If mnuDelete.Enabled Then mnuDelete_ItemClick(mnuDelete, New ItemClickEventArgs(popDeleteTree, Nothing))
            Case Keys.F2
                If mnuRename.Enabled Then mnuRename_ItemClick(mnuRename, New ItemClickEventArgs(popRenameTree, Nothing))
            Case Keys.Apps
                If trvExplorer.FocusedNode IsNot Nothing Then
                    MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                    PopupTreeList.ShowPopup(trvExplorer.PointToScreen(New Point(trvExplorer.Width \ 3, trvExplorer.Height \ 3)))
                End If
            Case Else
                MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        End Select
    End Sub

    ''' <summary>Leaving the tree ends an edit of a folder's name (the edit's end renames it) and gives the grid back its node.</summary>
    Private Sub trvExplorer_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles trvExplorer.Leave
        If Not blnRename Then trvExplorer.OptionsBehavior.Editable = False
    End Sub

    ''' <summary>A node chosen only for its menu (right click) gives the focus back to the node the grid shows.</summary>
    Private Sub trvExplorer_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles trvExplorer.LostFocus
        If blnRename OrElse preNode Is Nothing OrElse trvExplorer.FocusedNode Is preNode Then Exit Sub
        If PopupTreeList.Visible Then Exit Sub
        If tcmain.SelectedTabPage IsNot Nothing AndAlso CStr(tcmain.SelectedTabPage.Tag & "") = CStr(preNode("PATH") & "") Then
            blnLockFocusChange = True
            Try
                trvExplorer.SetFocusedNode(preNode)
            Finally
                blnLockFocusChange = False
            End Try
        End If
    End Sub

    ''' <summary>A branch closing over the node shown: the focus moves to the branch's node without a refill while it closes.</summary>
    Private Sub trvExplorer_BeforeCollapse(ByVal sender As Object, ByVal e As BeforeCollapseEventArgs) Handles trvExplorer.BeforeCollapse
        Dim node As TreeListNode = trvExplorer.FocusedNode
        While node IsNot Nothing
            If node.ParentNode Is e.Node Then
                _isCollapsing = True
                Exit While
            End If
            node = node.ParentNode
        End While
    End Sub

    ''' <summary>After a branch closed over the node shown, its node is the one shown.</summary>
    Private Sub trvExplorer_AfterCollapse(ByVal sender As Object, ByVal e As NodeEventArgs) Handles trvExplorer.AfterCollapse
        If Not _isCollapsing Then Exit Sub
        _isCollapsing = False
        If trvExplorer.FocusedNode IsNot e.Node Then trvExplorer.SetFocusedNode(e.Node)
    End Sub

    ''' <summary>A branch opened: its folders are read (once), the columns fit them.</summary>
    Private Sub trvExplorer_AfterExpand(ByVal sender As Object, ByVal e As NodeEventArgs) Handles trvExplorer.AfterExpand
        objtree.FillChildrenOnce(e.Node)
        trvExplorer.BestFitColumns()
    End Sub

    ''' <summary>Refresh of the tree's menu: the node's folders are read again.</summary>
    Private Sub popRefreshTree_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popRefreshTree.ItemClick
        blnClickOnGrid = False
        RefreshTree(trvExplorer.FocusedNode)
        mnuRefresh_ItemClick(Nothing, Nothing)
    End Sub

    ''' <summary>Folder Usage: what the folder holds (documents, folders, bytes) below it, shown to the user.</summary>
    Private Sub popFolderUsageTree_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popFolderUsageTree.ItemClick
        Try
            Dim strId As String = TreeNodeId(trvExplorer.FocusedNode)
            If strId = "" Then Exit Sub
            Dim dt As DataTable = DbTable("WITH RECURSIVE F AS (SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0 UNION ALL SELECT S.FOLDERID FROM FOLDERSTRUCTURE S JOIN F ON S.FOLDERHEADER=F.FOLDERID WHERE S.FOLDERDELETEFLAG='N') " &
                                          "SELECT (SELECT COUNT(*) FROM F) - 1 AS FOLDERS, COUNT(C.FILEID) AS FILES, COALESCE(SUM(C.FILESIZE),0) AS BYTES FROM CONTAINER C WHERE C.FILEDELETEFLAG='N' AND C.FOLDERID IN (SELECT FOLDERID FROM F)", strId)
            If dt.Rows.Count = 0 Then Exit Sub
            XtraMessageBox.Show(CStr(trvExplorer.FocusedNode.GetValue(0)) & vbNewLine & My.Resources.Grid_Cap_Foldername & ": " & CStr(dt.Rows(0)("FOLDERS")) & vbNewLine &
                                My.Resources.TotalFiles & " " & CStr(dt.Rows(0)("FILES")) & vbNewLine & DisplaySize(dt.Rows(0)("BYTES")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Folder search "
    ''' <summary>Enter in the folder search box runs the search (as its search button).</summary>
    Private Sub mruSrchFldr_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mruSrchFldr.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        MruEdit1_ButtonClick(mruSrchFldr, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(mruSrchFldr.Properties.Buttons(0)))
    End Sub

    ''' <summary>The box's hint text makes room for typing.</summary>
    Private Sub mruSrchFldr_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mruSrchFldr.GotFocus
        If mruSrchFldr.Text = My.Resources.frmMain_FolderSearch Then mruSrchFldr.Text = ""
        mruSrchFldr.Properties.Items.Clear()
        If dtFolderSearch IsNot Nothing Then
            For Each dr As DataRow In dtFolderSearch.Rows
                mruSrchFldr.Properties.Items.Add(CStr(dr(0)))
            Next
        End If
    End Sub

    Private Sub mruSrchFldr_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles mruSrchFldr.Leave
        If mruSrchFldr.Text.Trim = "" AndAlso Not TrvTop.Visible Then mruSrchFldr.Text = My.Resources.frmMain_FolderSearch
    End Sub

    ''' <summary>Emptied while its results show, the box ends the folder search.</summary>
    Private Sub mruSrchFldr_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mruSrchFldr.EditValueChanged
        If TrvTop.Visible AndAlso mruSrchFldr.Text.Trim = "" Then CloseFolderSearchTree()
    End Sub

    ''' <summary>A folder found by the folder search: the tree opens down to it and it is shown.</summary>
    Private Sub TrvTop_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TrvTop.DoubleClick
        Try
            Dim node As TreeListNode = TrvTop.FocusedNode
            If node Is Nothing Then Exit Sub
            Dim strIdPath As String = CStr(node.GetValue(2) & "")
            If strIdPath = "" Then Exit Sub
            CloseFolderSearchTree()
            blnClickOnGrid = False
            SetTreeSearchNode(Getnode("DV"), strIdPath)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub TrvTop_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TrvTop.KeyUp
        If e.KeyCode = Keys.Enter Then TrvTop_DoubleClick(sender, EventArgs.Empty)
        If e.KeyCode = Keys.Escape Then CloseFolderSearchTree()
    End Sub

    ''' <summary>A right click on a folder found: it is shown in the tree, with the tree's menu.</summary>
    Private Sub TrvTop_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TrvTop.MouseUp
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim hi As TreeListHitInfo = TrvTop.CalcHitInfo(e.Location)
        If hi.Node Is Nothing Then Exit Sub
        TrvTop.SetFocusedNode(hi.Node)
        Dim strIdPath As String = CStr(hi.Node.GetValue(2) & "")
        If strIdPath = "" Then Exit Sub
        SetTreeSearchNode(Getnode("DV"), strIdPath)
        MenuOnKeyUp(trvExplorer.FocusedNode, "F")
        PopupTreeList.ShowPopup(TrvTop.PointToScreen(e.Location))
    End Sub
#End Region

#Region " Saved searches and the search commands "
    ''' <summary>The saved searches the user may run (his own and the public ones) under the search tree's root.</summary>
    Public Sub FillSaveSearchTree()
        Try
            If trvSearch.Nodes.Count = 0 Then Exit Sub
            Dim nodRoot As TreeListNode = trvSearch.Nodes(0)
            trvSearch.BeginUnboundLoad()
            nodRoot.Nodes.Clear()
            For Each dr As DataRow In DbTable("SELECT SSNO, SSNAME FROM SAVESEARCH WHERE (SECURITY='0' OR SOWNER=@P0) AND SSNO STARTING WITH 'SS' ORDER BY SSNAME", strUserId).Rows
                Dim node As TreeListNode = trvSearch.AppendNode(New Object() {dr("SSNAME"), Nothing, Nothing}, nodRoot)
                node.Tag = CStr(dr("SSNO")).Trim
                node.StateImageIndex = If(CStr(dr("SSNO")).Trim = "SS0001" OrElse CStr(dr("SSNO")).Trim = "SS0005" OrElse CStr(dr("SSNO")).Trim = "SS9999", 27, 13)
            Next
            nodRoot.Expanded = True
            trvSearch.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The saved search's SAVESEARCH row and index conditions (as trvSearch's double click reads them).</summary>
    Private Function SavedSearchSet(ByVal strNo As String) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(DbTable("SELECT * FROM SAVESEARCH WHERE SSNO=@P0", strNo))
        ds.Tables.Add(DbTable("SELECT SSNO, PROFILEID, PROPERTYID, PROPERTYVALUE, CRITERIA, CONDITION, WITHABOVE FROM SAVESEARCHPROFILE WHERE SSNO=@P0", strNo))
        Return ds
    End Function

    ''' <summary>Whether the user may change a saved search: an administrator, or its owner.</summary>
    Private Function CanChangeSavedSearch(ByVal strNo As String) As Boolean
        If blnIsAdmin Then Return True
        Return CStr(DbScalar("SELECT SOWNER FROM SAVESEARCH WHERE SSNO=@P0", strNo) & "").Trim = strUserId
    End Function

    Private Sub trvSearch_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvSearch.MouseDown
        blnflgSSCheckRightclick = (e.Button = MouseButtons.Right)
        If trvSearch.Nodes.Count > 0 AndAlso trvSearch.Nodes(0).Nodes.Count = 0 Then FillSaveSearchTree()
        Dim hi As TreeListHitInfo = trvSearch.CalcHitInfo(e.Location)
        If hi.Node IsNot Nothing AndAlso e.Button = MouseButtons.Right Then trvSearch.SetFocusedNode(hi.Node)
    End Sub

    ''' <summary>A right click on a saved search shows its menu (refine for all; edit and delete for its owner or an administrator).</summary>
    Private Sub trvSearch_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvSearch.MouseUp
        If e.Button <> MouseButtons.Right Then
            blnflgSSCheckRightclick = False
            Exit Sub
        End If
        Dim node As TreeListNode = trvSearch.FocusedNode
        If node Is Nothing OrElse node.Tag Is Nothing OrElse CStr(node.Tag) = "" Then Exit Sub
        Dim blnChange As Boolean = CanChangeSavedSearch(CStr(node.Tag))
        popupsavesearchEdit.Enabled = blnChange
        popupSaveSearchDelete.Enabled = blnChange AndAlso CStr(node.Tag) <> "SS0001" AndAlso CStr(node.Tag) <> "SS0005" AndAlso CStr(node.Tag) <> "SS9999"
        PopupSearch.ShowPopup(trvSearch.PointToScreen(e.Location))
        blnflgSSCheckRightclick = False
    End Sub

    Private Sub trvSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles trvSearch.Click
        If trvSearch.Nodes.Count > 0 AndAlso trvSearch.Nodes(0).Nodes.Count = 0 Then FillSaveSearchTree()
    End Sub

    ''' <summary>The saved search focused: its menu's commands follow the user's right to change it.</summary>
    Private Sub trvSearch_FocusedNodeChanged(ByVal sender As Object, ByVal e As FocusedNodeChangedEventArgs) Handles trvSearch.FocusedNodeChanged
        Dim blnSearch As Boolean = e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing AndAlso CStr(e.Node.Tag) <> ""
        popupSaveSearchrefine.Enabled = blnSearch
        popupsavesearchEdit.Enabled = blnSearch AndAlso CanChangeSavedSearch(CStr(e.Node.Tag))
        popupSaveSearchDelete.Enabled = popupsavesearchEdit.Enabled
    End Sub

    ''' <summary>Enter runs the saved search, Delete deletes it.</summary>
    Private Sub trvSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles trvSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            blnflgSSCheckRightclick = False
            trvSearch_DoubleClick(trvSearch, EventArgs.Empty)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete AndAlso popupSaveSearchDelete.Enabled Then
            popupSaveSearchDelete_ItemClick(popupSaveSearchDelete, Nothing)
            e.Handled = True
        End If
    End Sub

    Private Sub trvSearch_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles trvSearch.KeyUp
        If e.KeyCode = Keys.F5 Then FillSaveSearchTree()
        If e.KeyCode = Keys.F2 AndAlso popupsavesearchEdit.Enabled Then popupsavesearchEdit_ItemClick(popupsavesearchEdit, Nothing)
    End Sub

    ''' <summary>Refine: the saved search's criteria in the search dialog, to be changed and saved as a new one.</summary>
    Private Sub popupSaveSearchrefine_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupSaveSearchrefine.ItemClick
        Try
            If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag Is Nothing Then Exit Sub
            strSaveSearchNo = CStr(trvSearch.FocusedNode.Tag)
            Dim ds As DataSet = SavedSearchSet(strSaveSearchNo)
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub
            RefineSearch(ds)
            FillSaveSearchTree()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Edit: the saved search's criteria in the search dialog, saved over it.</summary>
    Private Sub popupsavesearchEdit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupsavesearchEdit.ItemClick
        Try
            If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag Is Nothing Then Exit Sub
            strSaveSearchNo = CStr(trvSearch.FocusedNode.Tag)
            If Not CanChangeSavedSearch(strSaveSearchNo) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim ds As DataSet = SavedSearchSet(strSaveSearchNo)
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub
            objSearch = New frmSearch(">", True, False)
            SetSearchCriteria(ds, objSearch, False)
            objSearch.ShowDialog(Me)
            FillSaveSearchTree()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Delete: the saved search and its index conditions go, after the user confirms.</summary>
    Private Sub popupSaveSearchDelete_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupSaveSearchDelete.ItemClick
        Try
            If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag Is Nothing Then Exit Sub
            Dim strNo As String = CStr(trvSearch.FocusedNode.Tag)
            If Not CanChangeSavedSearch(strNo) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If XtraMessageBox.Show(Message("A14") & " '" & CStr(trvSearch.FocusedNode.GetValue(0)) & "'?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.cmdExecuteNonQuery("DELETE FROM SAVESEARCHPROFILE WHERE SSNO=@SSNO", New ArrayList From {"SSNO"}, New ArrayList From {strNo})
            objDB.cmdExecuteNonQuery("DELETE FROM SAVESEARCH WHERE SSNO=@SSNO", New ArrayList From {"SSNO"}, New ArrayList From {strNo})
            objDB.cmdExecuteNonQuery("DELETE FROM FAVORITES WHERE FFID=@SSNO", New ArrayList From {"SSNO"}, New ArrayList From {strNo})
            FillSaveSearchTree()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Save Search: the search the selected tab shows is named and stored (frmSaveSearch); the saved searches are read again.</summary>
    Private Sub cmdSaveSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSaveSearch.Click
        Try
            If tcmain.SelectedTabPage Is Nothing OrElse CStr(tcmain.SelectedTabPage.Tag & "") <> "<Search>" Then Exit Sub
            strSaveSearchNo = ""
            Using frm As New frmSaveSearch(False, False)
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    FillSaveSearchTree()
                    XtraMessageBox.Show(Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnSaveSearch_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnSaveSearch.ItemClick
        cmdSaveSearch_Click(cmdSaveSearch, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Refine Search: the search the selected tab shows (its criteria kept in dsSaveSearch), back in the search dialog
    ''' to be changed and run again; from a search that has not ended (the result count's Abort), once that search has
    ''' ended (see SearchFromDB).
    ''' </summary>
    Private Sub cmdRefineSrch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRefineSrch.Click
        Try
            If Not blnSearchThread Then Exit Sub
            Dim strTab As String = "SEARCHTAB = '" & tcmain.SelectedTabPage.Name.Replace("'", "''") & "'"
            If tcmain.SelectedTabPage.Controls.Count > 0 AndAlso dsSaveSearch IsNot Nothing AndAlso dsSaveSearch.Tables.Contains("SAVESEARCH") AndAlso dsSaveSearch.Tables("SAVESEARCH").Select(strTab).Length > 0 Then
                Dim ds As New DataSet
                ds.Tables.Add(New DataView(dsSaveSearch.Tables("SAVESEARCH"), strTab, "", DataViewRowState.CurrentRows).ToTable)
                ds.Tables.Add(New DataView(dsSaveSearch.Tables("SSPROFILE"), strTab, "", DataViewRowState.CurrentRows).ToTable)
                strSaveSearchNo = CStr(ds.Tables(0).Rows(0)("SSNO") & "")
                If objSearch IsNot Nothing AndAlso Not objSearch.IsDisposed Then objSearch.Dispose()
                objSearch = New frmSearch(">", False, True)
                SetSearchCriteria(ds, objSearch, True)
            ElseIf objSearch Is Nothing OrElse objSearch.IsDisposed Then
                objSearch = New frmSearch(">", False, True)
            End If
            objSearch.ShowDialog(Me)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Advanced Search: the search dialog, searching the place chosen in Search In (else the whole vault).</summary>
    Private Sub mnuSearch_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuSearch.ItemClick, tbtnSearchAdv.ItemClick, tbtnAdvSearch.ItemClick
        Try
            If objSearch IsNot Nothing AndAlso Not objSearch.IsDisposed Then objSearch.Dispose()
            strSaveSearchNo = ""
            objSearch = New frmSearch(If(String.IsNullOrEmpty(strFolderSearch), ">", strFolderSearch), False, False)
            objSearch.ShowDialog(Me)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Profile Search: the search by index values (frmProfileSearch).</summary>
    Private Sub tbtnProfileSearchs_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnProfileSearchs.ItemClick
        Try
            Using frm As New frmProfileSearch()
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Search from the tree or the grid: the advanced search within that folder.</summary>
    Private Sub popSearchGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popSearchGrid.ItemClick, popSearchTree.ItemClick
        Try
            Dim strPath As String = TargetFolderPath(CommandOnTree(e, New BarItem() {popSearchTree}, New BarItem() {popSearchGrid}))
            If strPath = "" Then Exit Sub
            If objSearch IsNot Nothing AndAlso Not objSearch.IsDisposed Then objSearch.Dispose()
            strSaveSearchNo = ""
            objSearch = New frmSearch(strPath, False, False)
            objSearch.strSearchPath(0) = strPath
            objSearch.ShowDialog(Me)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The search box's recent texts, before it opens for typing.</summary>
    Private Sub tbtnSearchMain_ShowingEditor(ByVal sender As Object, ByVal e As ItemCancelEventArgs) Handles tbtnSearchMain.ShowingEditor
        repmruSearch.Items.Clear()
        If dtfilesrch IsNot Nothing Then
            For Each dr As DataRow In dtfilesrch.Rows
                repmruSearch.Items.Add(CStr(dr(0)))
            Next
        End If
    End Sub

    ''' <summary>The recent texts of the searches, for a search box of the search dialog.</summary>
    Public Sub FillMruFilesearch(ByVal mru As DevExpress.XtraEditors.MRUEdit)
        mru.Properties.Items.Clear()
        If dtfilesrch Is Nothing Then Exit Sub
        For Each dr As DataRow In dtfilesrch.Rows
            mru.Properties.Items.Add(CStr(dr(0)))
        Next
    End Sub

    ''' <summary>The search box's buttons: the first runs a free-text search of what is typed, the second clears it and closes the search.</summary>
    Private Sub repmruSearch_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles repmruSearch.ButtonClick
        Dim edit As BaseEdit = TryCast(sender, BaseEdit)
        If e.Button.Index = 1 Then
            tbtnSearchMain.EditValue = ""
            repmruSearch.Buttons(1).Visible = False
            repmruSearch.Buttons(0).Visible = True
            Exit Sub
        End If
        QuickSearch(If(edit Is Nothing, CStr(tbtnSearchMain.EditValue & ""), edit.Text))
    End Sub

    Private Sub repmruSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles repmruSearch.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.Handled = True
        QuickSearch(CType(sender, BaseEdit).Text)
    End Sub

    ''' <summary>A free-text search of the vault (or of the Search In place) for the text in the fields Search Options keeps, its results in the search tab; a document id shows where that document is.</summary>
    Private Sub QuickSearch(ByVal strText As String)
        Try
            strText = If(strText, "").Trim
            If strText = "" Then Exit Sub
            tbtnSearchMain.EditValue = strText
            Dim blnTextFields, blnIndex, blnContent, blnDocId As Boolean
            SearchFields(blnTextFields, blnIndex, blnContent, blnDocId)
            If blnDocId Then
                OpenLocation(strText.ToUpper(Cl_En))
                Exit Sub
            End If
            If objSearch IsNot Nothing AndAlso Not objSearch.IsDisposed Then objSearch.Dispose()
            strSaveSearchNo = ""
            objSearch = New frmSearch(If(String.IsNullOrEmpty(strFolderSearch), ">", strFolderSearch), False, False)
            objSearch.blnFreeSearch = True
            objSearch.txtFreeTextSearch.Text = strText
            objSearch.chkTextField.Checked = blnTextFields
            objSearch.chkProfile.Checked = blnIndex
            objSearch.chkContent.Checked = blnContent
            blnquicksearch = True
            objSearch.btnFreeTextSearch_Click(objSearch, EventArgs.Empty)
            ' the status bar counts the result's selection (the search counted the list shown before it)
            BarStaticLeftPane.Caption = gvActiveView.SelectedRowsCount & " " & My.Resources.App_Total_ObjSelected
            Dim dt As DataTable = If(dtfilesrch, New DataTable)
            If dt.Columns.Count = 0 Then dt.Columns.Add("TEXT")
            For Each dr As DataRow In dt.Select("TEXT='" & strText.Replace("'", "''") & "'")
                dt.Rows.Remove(dr)
            Next
            Dim drNew As DataRow = dt.NewRow
            drNew(0) = strText
            dt.Rows.InsertAt(drNew, 0)
            dtfilesrch = dt
            repmruSearch.Buttons(1).Visible = True
            blnShowXbtnSrchMain = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            blnquicksearch = False
        End Try
    End Sub

    ''' <summary>Search In: the folder the searches look in, picked in the vault (its name shown on the button).</summary>
    Private Sub reptbtnSearchIn_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles reptbtnSearchIn.ButtonClick
        Try
            Dim frm As New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.arrIDPath.Count = 0 Then Exit Sub
            strFolderSearch = CStr(frm.arrIDPath(0))
            Dim strPath As String = GetPath(IO.Path.GetFileName(strFolderSearch), "N")
            tbtnSearchIn.EditValue = If(strPath.Contains(">"), IO.Path.GetFileName(strPath.Split(">"c)(1)), strFolderSearch)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Tasks "
    ''' <summary>Tasks of the tool bar and the Tools menu: the task tree takes the tree's place, its list in the grid.</summary>
    Private Sub tbtnTask_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnTask.ItemClick, mnuTask.ItemClick
        Try
            trvExplorer.Visible = False
            trvSearch.Visible = False
            trvTask.Visible = True
            trvTask.BringToFront()
            setModuleContext("Task")
            If trvTask.FocusedNode Is Nothing AndAlso trvTask.Nodes.Count > 0 Then trvTask.SetFocusedNode(trvTask.Nodes(0))
            FillTabPage()
            SetTaskToolbar()
            GetTaskIndicators()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Explorer of the tool bar: the cabinet tree and its folder are back.</summary>
    Private Sub tbtnExplorer_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnExplorer.ItemClick
        Try
            trvTask.Visible = False
            trvSearch.Visible = False
            trvExplorer.Visible = True
            trvExplorer.BringToFront()
            setModuleContext("Explorer")
            If trvExplorer.FocusedNode IsNot Nothing Then
                FillTabPage()
                MenuOnKeyUp(trvExplorer.FocusedNode, "E")
            End If
            setToolBar("Explorer")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A list of the task tree chosen: its tasks in the grid.</summary>
    Private Sub trvTask_FocusedNodeChanged(ByVal sender As Object, ByVal e As FocusedNodeChangedEventArgs) Handles trvTask.FocusedNodeChanged
        If e.Node Is Nothing OrElse Not trvTask.Visible Then Exit Sub
        setModuleContext("Task")
        FillTabPage()
        SetTaskToolbar()
    End Sub

    ''' <summary>A click on the list already chosen fills it again.</summary>
    Private Sub trvTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles trvTask.Click
        If trvTask.FocusedNode Is Nothing Then Exit Sub
        Dim strTab As String = "<" & CStr(trvTask.FocusedNode.Tag) & ">"
        If tcmain.SelectedTabPage IsNot Nothing AndAlso CStr(tcmain.SelectedTabPage.Tag & "") = strTab Then
            setModuleContext("Task")
            FillTabPage()
        End If
    End Sub

    Private Sub trvTask_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvTask.MouseDown
        blnClickOnGrid = False
        Dim hi As TreeListHitInfo = trvTask.CalcHitInfo(e.Location)
        If hi.Node IsNot Nothing AndAlso trvTask.FocusedNode IsNot hi.Node Then trvTask.SetFocusedNode(hi.Node)
    End Sub

    ''' <summary>A list with unread tasks (a count in its name) shows in bold.</summary>
    Private Sub trvTask_CustomDrawNodeCell(ByVal sender As Object, ByVal e As CustomDrawNodeCellEventArgs) Handles trvTask.CustomDrawNodeCell
        If CStr(e.Node.GetValue(0) & "").Contains("(") Then e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
    End Sub

    ''' <summary>The document's task panel: its focused task is the one the panel's buttons work on.</summary>
    Private Sub gvTasks_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvTasks.FocusedRowChanged
        Dim blnTask As Boolean = e.FocusedRowHandle >= 0
        If blnTask Then strTaskId = CStr(gvTasks.GetRowCellValue(e.FocusedRowHandle, "TASKID") & "")
        picEditTask.Enabled = blnTask
        picDeleteTask.Enabled = blnTask
        picMarkDone.Enabled = blnTask
        picTaskPriority.Enabled = blnTask
    End Sub

    Private Sub gvTasks_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gvTasks.MouseDown
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvTasks.CalcHitInfo(e.Location)
        If hi.InRow Then
            gvTasks.FocusedRowHandle = hi.RowHandle
            strTaskId = CStr(gvTasks.GetRowCellValue(hi.RowHandle, "TASKID") & "")
        End If
    End Sub

    Private Sub gvTasks_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvTasks.DoubleClick
        If gvTasks.FocusedRowHandle >= 0 Then picEditTask_Click(picEditTask, e)
    End Sub

    ''' <summary>High-priority tasks in red, tasks done struck through.</summary>
    Private Sub gvTasks_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gvTasks.CustomDrawCell
        If CStr(gvTasks.GetRowCellValue(e.RowHandle, "PRIORITY") & "").Trim = "H" Then e.Appearance.ForeColor = Color.Firebrick
        If CStr(gvTasks.GetRowCellValue(e.RowHandle, "STATUS") & "").Trim = "D" Then e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Strikeout)
    End Sub

    ''' <summary>The focused document of the grid (a task is made on it).</summary>
    Private Function TaskPanelDocument() As String
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 OrElse gvActiveView.Columns("ID") Is Nothing Then Return ""
        Dim strId As String = GridRowId(gvActiveView.GetFocusedDataRow())
        Return If(strId.StartsWith("FL"), strId, "")
    End Function

    ''' <summary>The task panel's New: a task sent on the focused document.</summary>
    Private Sub picNewTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picNewTask.Click
        Try
            Dim strId As String = TaskPanelDocument()
            If strId = "" Then Exit Sub
            Dim objTask As New clsTaskManipulation("Task Out", strId)
            objTask.AddTask()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picEditTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picEditTask.Click
        If gvTasks.FocusedRowHandle < 0 Then Exit Sub
        strTaskId = CStr(gvTasks.GetFocusedRowCellValue("TASKID") & "")
        Dim objTask As New clsTaskManipulation(Nothing, Nothing)
        objTask.EditTask(CStr(gvTasks.GetFocusedRowCellValue("STATUS") & ""))
    End Sub

    Private Sub picDeleteTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picDeleteTask.Click
        If gvTasks.FocusedRowHandle < 0 Then Exit Sub
        strTaskId = CStr(gvTasks.GetFocusedRowCellValue("TASKID") & "")
        Using frm As New frmYesNo("Task", Nothing, Nothing, False, "")
            If frm.ShowDialog(Me) <> DialogResult.Yes Then Exit Sub
        End Using
        Dim objTask As New clsTaskManipulation(Nothing, Nothing)
        objTask.DeleteTask(False)
    End Sub

    ''' <summary>The task panel's Done: the focused task done (or pending again when it was done).</summary>
    Private Sub picMarkDone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picMarkDone.Click
        If gvTasks.FocusedRowHandle < 0 Then Exit Sub
        strTaskId = CStr(gvTasks.GetFocusedRowCellValue("TASKID") & "")
        Dim blnDone As Boolean = CStr(gvTasks.GetFocusedRowCellValue("STATUS") & "").Trim = "D"
        If Not strTaskId.StartsWith("TK") Then AddSystemTaskEvent(If(blnDone, SYSTEMTASKEVENT.MARKUNDONE, SYSTEMTASKEVENT.MARKDONE), strTaskId, "", "", "", "", "D", "", "", "")
        Dim objTask As New clsTaskManipulation(Nothing, Nothing)
        objTask.setstatus(If(blnDone, "C"c, "D"c), strTaskId)
        GetTaskIndicators()
    End Sub

    ''' <summary>The task panel's Priority: high and normal in turn.</summary>
    Private Sub picTaskPriority_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picTaskPriority.Click
        If gvTasks.FocusedRowHandle < 0 Then Exit Sub
        strTaskId = CStr(gvTasks.GetFocusedRowCellValue("TASKID") & "")
        Dim blnHigh As Boolean = CStr(gvTasks.GetFocusedRowCellValue("PRIORITY") & "").Trim = "H"
        If Not strTaskId.StartsWith("TK") Then AddSystemTaskEvent(SYSTEMTASKEVENT.CHANGEPRIORITY, strTaskId, "", "", If(blnHigh, "N", "H"), "", "", "", "", "")
        Dim objTask As New clsTaskManipulation(Nothing, Nothing)
        objTask.SetPriority(If(blnHigh, "N"c, "H"c))
    End Sub

    ''' <summary>The task panel's pictures look pressed while the button is down.</summary>
    Private Sub picNewTask_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picNewTask.MouseDown, picEditTask.MouseDown, picDeleteTask.MouseDown, picMarkDone.MouseDown, picTaskPriority.MouseDown
        Dim pic As PictureEdit = CType(sender, PictureEdit)
        pic.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        AddHandler pic.MouseUp, AddressOf TaskPicture_MouseUp
    End Sub

    Private Sub TaskPicture_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim pic As PictureEdit = CType(sender, PictureEdit)
        RemoveHandler pic.MouseUp, AddressOf TaskPicture_MouseUp
        pic.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    End Sub

    ''' <summary>The task panel's close mark: the task part of the right-hand panel is switched off.</summary>
    Private Sub lblTaskClose_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblTaskClose.MouseUp
        mnuChkTask.Checked = False
        mnuChkProfile_ItemClick(mnuChkTask, Nothing)
    End Sub

    ''' <summary>
    ''' File Task: the documents of the task (the task list's focused task) are filed: their
    ''' folder is shown, and the task is marked filed (F).
    ''' </summary>
    Private Sub tbtnFileTask_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnFileTask.ItemClick, miFileTask.ItemClick
        Try
            If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 OrElse gvActiveView.Columns("TASKID") Is Nothing Then Exit Sub
            strTaskId = CStr(gvActiveView.GetFocusedRowCellValue("TASKID") & "")
            Dim dtDocs As DataTable = DbTable("SELECT FILEID FROM TASKDOCUMENTS WHERE TASKID=@P0", strTaskId)
            Dim objTask As New clsTaskManipulation(Nothing, Nothing)
            objTask.setstatus("F"c, strTaskId)
            GetTaskIndicators()
            If dtDocs.Rows.Count > 0 Then
                tbtnExplorer_ItemClick(tbtnExplorer, Nothing)
                OpenLocation(CStr(dtDocs.Rows(0)("FILEID")).Trim)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
