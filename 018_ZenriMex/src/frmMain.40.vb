Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's Edit commands (cut, copy, paste, delete, rename, select all) on the grid's
''' rows or the tree's folder, its tab commands (open in a new tab, close, close all, refresh), and
''' the pieces every command asks: which side it works on and the rows selected there.
''' </summary>
Partial Public Class frmMain

#Region " The selection "
    ''' <summary>
    ''' Which side a command works on: the tree for its own pop-up items, the grid for the grid's
    ''' pop-up items, else the side clicked last (blnClickOnGrid). The side chosen is kept in
    ''' blnClickOnGrid, as the routines of clsFile read it.
    ''' </summary>
    Private Function CommandOnTree(ByVal e As ItemClickEventArgs, ByVal treeItems() As BarItem, ByVal gridItems() As BarItem) As Boolean
        If e IsNot Nothing AndAlso e.Item IsNot Nothing Then
            If treeItems IsNot Nothing AndAlso Array.IndexOf(treeItems, e.Item) >= 0 Then blnClickOnGrid = False
            If gridItems IsNot Nothing AndAlso Array.IndexOf(gridItems, e.Item) >= 0 Then blnClickOnGrid = True
        End If
        If blnClickOnGrid AndAlso (gvActiveView Is Nothing OrElse gvActiveView.RowCount = 0) Then blnClickOnGrid = False
        Return Not blnClickOnGrid
    End Function

    ''' <summary>The grid's selected rows (the focused one when none is selected), without the ".." row.</summary>
    Private Function SelectedGridRows() As List(Of DataRow)
        Dim lst As New List(Of DataRow)
        If gvActiveView Is Nothing Then Return lst
        Dim rows() As Integer = gvActiveView.GetSelectedRows()
        If rows.Length = 0 AndAlso gvActiveView.FocusedRowHandle >= 0 Then rows = New Integer() {gvActiveView.FocusedRowHandle}
        For Each intRow As Integer In rows
            Dim dr As DataRow = gvActiveView.GetDataRow(intRow)
            If dr Is Nothing OrElse Not dr.Table.Columns.Contains("ID") Then Continue For
            If CStr(dr("NAME") & "") = ".." Then Continue For
            lst.Add(dr)
        Next
        Return lst
    End Function

    ''' <summary>The id of a grid row: a cabinet's row keeps its id in PATH.</summary>
    Private Function GridRowId(ByVal dr As DataRow) As String
        Dim strId As String = CStr(dr("ID") & "").Trim
        If strId = "DR" OrElse strId = "" Then strId = IO.Path.GetFileName(CStr(dr("PATH") & "")).Trim
        Return strId
    End Function

    ''' <summary>The id of the tree's focused cabinet or folder ("" for any other node).</summary>
    Private Function TreeNodeId(ByVal node As TreeListNode) As String
        If node Is Nothing Then Return ""
        Dim strTag As String = CStr(node.Tag & "")
        If strTag <> "DR" AndAlso Not strTag.StartsWith("FD") Then Return ""
        Return IO.Path.GetFileName(CStr(node("PATH") & "")).Trim
    End Function

    ''' <summary>The selected items of the side a command works on: (id path, id, name) for each.</summary>
    Private Function SelectedItems(ByVal blnTree As Boolean) As List(Of String())
        Dim lst As New List(Of String())
        If blnTree Then
            Dim node As TreeListNode = trvExplorer.FocusedNode
            Dim strId As String = TreeNodeId(node)
            If strId <> "" Then lst.Add(New String() {CStr(node("PATH")), strId, CStr(node.GetValue(0))})
        Else
            For Each dr As DataRow In SelectedGridRows()
                Dim strId As String = GridRowId(dr)
                If strId.StartsWith("FL") OrElse strId.StartsWith("FD") Then lst.Add(New String() {CStr(dr("PATH") & ""), strId, CStr(dr("NAME") & "")})
            Next
        End If
        Return lst
    End Function
#End Region

#Region " Cut, copy, paste "
    Private Sub mnuCut_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuCut.ItemClick, tbtnCut.ItemClick, popCutGrid.ItemClick, popCutTree.ItemClick
        CutCopy(CommandOnTree(e, New BarItem() {popCutTree}, New BarItem() {popCutGrid}), False)
    End Sub

    Private Sub mnucopy_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnucopy.ItemClick, tbtnCopy.ItemClick, popCopyGrid.ItemClick, popCopyTree.ItemClick
        CutCopy(CommandOnTree(e, New BarItem() {popCopyTree}, New BarItem() {popCopyGrid}), True)
    End Sub

    ''' <summary>
    ''' Puts the selected folders and documents on the client's clipboard (arrCutCopyList, their id
    ''' paths), to be moved (cut) or copied where Paste is given; what the system clipboard held is
    ''' dropped, so the paste takes the vault's items.
    ''' </summary>
    Private Sub CutCopy(ByVal blnTree As Boolean, ByVal blnCopy As Boolean)
        Try
            Dim items As List(Of String()) = SelectedItems(blnTree)
            If items.Count = 0 Then Exit Sub
            For Each item As String() In items
                If Not FileFolderRight(item(1), If(blnCopy, MainModule.RIGHT.READ, MainModule.RIGHT.OVERWRITEANDDELETE)) Then
                    XtraMessageBox.Show(Message("A49") & vbNewLine & item(2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next
            If blnTree Then
                clsFile.FileCutOrCopy(trvExplorer.FocusedNode, blnCopy)
            Else
                arrCutCopyList.Clear()
                For Each item As String() In items
                    arrCutCopyList.Add(item(0))
                Next
                blnDragOrCopy = False
                cutNode = If(blnCopy, Nothing, trvExplorer.FocusedNode)
            End If
            clsFile.strCutorCopy = If(blnCopy, "Copy", "Cut")
            Clipboard.Clear()
            tbtnPaste.Enabled = True
            mnuPaste.Enabled = True
            popPasteGrid.Enabled = True
            popPasteGridBlank.Enabled = True
            popPasteTree.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Paste: what was cut or copied (or files of the computer on the system clipboard) goes into
    ''' the folder of the tree, the folder row of the grid (pop-up on a row) or the folder the grid
    ''' shows (pop-up on the empty area); the grid is filled again.
    ''' </summary>
    Private Sub mnuPaste_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuPaste.ItemClick, tbtnPaste.ItemClick, popPasteGrid.ItemClick, popPasteGridBlank.ItemClick, popPasteTree.ItemClick
        Try
            CommandOnTree(e, New BarItem() {popPasteTree, popPasteGridBlank}, New BarItem() {popPasteGrid})
            ' Only a folder row of the grid is a destination; with a document focused the paste goes to the folder shown.
            If blnClickOnGrid AndAlso CStr(gvActiveView.GetFocusedRowCellValue("TAG") & "") <> "b" Then blnClickOnGrid = False
            If Not blnClickOnGrid AndAlso TreeNodeId(trvExplorer.FocusedNode) = "" Then Exit Sub
            If arrCutCopyList.Count = 0 AndAlso Not Clipboard.ContainsFileDropList() Then Exit Sub
            WaitCursor()
            If clsFile.FilePaste() Then mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub
#End Region

#Region " Delete, rename, select all "
    ''' <summary>
    ''' Delete: after the user confirms (frmYesNo), the selected cabinet, folder or documents go to
    ''' the recycle bin; the tree and the grid are read again.
    ''' </summary>
    Private Sub mnuDelete_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuDelete.ItemClick, tbtnDelete.ItemClick, popDeleteGrid.ItemClick, popDeleteTree.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popDeleteTree}, New BarItem() {popDeleteGrid})
            Dim items As List(Of String()) = SelectedItems(blnTree)
            If items.Count = 0 Then Exit Sub
            Dim arrIds As New ArrayList, arrNames As New ArrayList
            For Each item As String() In items
                arrIds.Add(If(items.Count = 1, item(1), item(0)))
                arrNames.Add(item(2))
            Next
            Dim strMode As String = "MULTIPLE"
            Dim strMsg As String = ""
            If items.Count = 1 Then
                strMode = "SINGLE"
                If blnTree AndAlso CStr(trvExplorer.FocusedNode.Tag) = "DR" Then
                    strMode = "DRAWER"
                ElseIf items(0)(1).StartsWith("FL") Then
                    strMsg = "FILE"
                End If
            End If
            Dim nodParent As TreeListNode = If(blnTree, trvExplorer.FocusedNode.ParentNode, trvExplorer.FocusedNode)
            htSelectedRow.Clear()
            frmDelYesNo = New frmYesNo(strMode, arrIds, arrNames, False, strMsg)
            Try
                If frmDelYesNo.ShowDialog(Me) <> DialogResult.Yes Then Exit Sub
            Finally
                frmDelYesNo.Dispose()
                frmDelYesNo = Nothing
            End Try
            If blnTree AndAlso nodParent IsNot Nothing Then
                trvExplorer.SetFocusedNode(nodParent)
                RefreshTree(nodParent)
            ElseIf items.Exists(Function(i) i(1).StartsWith("FD")) AndAlso nodParent IsNot Nothing Then
                RefreshTree(nodParent)
            End If
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rename: the name of the grid's focused row or of the tree's folder is edited in place; the
    ''' edit's end renames it (clsGrid's and the tree's value-changed handlers).
    ''' </summary>
    Private Sub mnuRename_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuRename.ItemClick, popRenameGrid.ItemClick, popRenameTree.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popRenameTree}, New BarItem() {popRenameGrid})
            Dim items As List(Of String()) = SelectedItems(blnTree)
            If items.Count <> 1 Then Exit Sub
            If Not FileFolderRight(items(0)(1), MainModule.RIGHT.OVERWRITEANDDELETE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If IsCheckOut(items(0)(1)) AndAlso Not IsCheckoutByMe(items(0)(1)) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            strOldObjName = items(0)(2)
            blnRename = True
            If blnTree Then
                trvExplorer.OptionsBehavior.Editable = True
                trvExplorer.ShowEditor()
            Else
                Dim objGridTab As clsGrid = CurrentGrid()
                If objGridTab IsNot Nothing Then objGridTab.StartRename()
            End If
        Catch ex As Exception
            blnRename = False
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The clsGrid showing the active view (the grids of the tabs are kept in htGridTable).</summary>
    Private Function CurrentGrid() As clsGrid
        For Each obj As Object In htGridTable.Values
            Dim objGridTab As clsGrid = TryCast(obj, clsGrid)
            If objGridTab IsNot Nothing AndAlso (objGridTab.gvExplorer Is gvActiveView OrElse objGridTab.lvexplorer Is gvActiveView) Then Return objGridTab
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Renames a document or folder: an empty name, a name a Windows file could not have, or one
    ''' another item of the same folder has, is refused with a message (False) and the old name
    ''' stays; else the vault's row takes it and the audit trail notes it.
    ''' </summary>
    Public Function RenameFileFolder(ByVal strId As String, ByVal strNewName As String) As Boolean
        strNewName = If(strNewName, "").Trim
        If strNewName = "" Then
            XtraMessageBox.Show(Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If strNewName.IndexOfAny(New Char() {"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}) >= 0 OrElse strNewName.Length > maxFlFldrCharLen Then
            XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?""<>|", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If strId.StartsWith("FL") Then
            Dim strOld As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId) & "")
            If IO.Path.GetExtension(strOld) <> "" AndAlso IO.Path.GetExtension(strNewName) = "" Then strNewName &= IO.Path.GetExtension(strOld)
            If CInt(DbScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID=(SELECT FOLDERID FROM CONTAINER WHERE FILEID=@P0) AND FILEID<>@P0 AND FILEDELETEFLAG='N' AND UPPER(FILENAME)=UPPER(@P1)", strId, strNewName)) > 0 Then
                XtraMessageBox.Show(Message("A89") & " '" & strNewName & "' " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILENAME=@NAME, FILEMODIFIEDDATE=CURRENT_TIMESTAMP WHERE FILEID=@ID", New ArrayList From {"NAME", "ID"}, New ArrayList From {strNewName, strId})
            AddEvent(strId, AuditEvent.Renamed, strOld & " -> " & strNewName, AuditAccess.Access)
        ElseIf strId.StartsWith("FD") Then
            Dim strOld As String = CStr(DbScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", strId) & "")
            If CInt(DbScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE COALESCE(FOLDERHEADER,'')=(SELECT COALESCE(FOLDERHEADER,'') FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0) AND FOLDERID<>@P0 AND FOLDERDELETEFLAG='N' AND UPPER(FOLDERNAME)=UPPER(@P1)", strId, strNewName)) > 0 Then
                XtraMessageBox.Show(Message("A23") & " '" & strNewName & "' " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERNAME=@NAME, FOLDERMODIFIEDDATE=CURRENT_TIMESTAMP WHERE FOLDERID=@ID", New ArrayList From {"NAME", "ID"}, New ArrayList From {strNewName, strId})
            AddEvent(strId, AuditEvent.Renamed, strOld & " -> " & strNewName, AuditAccess.Access)
            Dim node As TreeListNode = FindFolderNode(strId)
            If node IsNot Nothing Then node.SetValue(0, strNewName)
        Else
            Return False
        End If
        LastUpdatedID = strId
        Return True
    End Function

    ''' <summary>The tree's node of a cabinet or folder, when it has been read into the tree.</summary>
    Private Function FindFolderNode(ByVal strId As String) As TreeListNode
        Dim found As TreeListNode = Nothing
        Dim visit As Action(Of TreeListNodes) = Nothing
        visit = Sub(nodes As TreeListNodes)
                    For Each n As TreeListNode In nodes
                        If found IsNot Nothing Then Exit Sub
                        If TreeNodeId(n) = strId Then
                            found = n
                            Exit Sub
                        End If
                        visit(n.Nodes)
                    Next
                End Sub
        visit(trvExplorer.Nodes)
        Return found
    End Function

    ''' <summary>The tree's in-place edit ended: the folder is renamed, or keeps its old name.</summary>
    Private Sub trvExplorer_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvExplorer.CellValueChanged
        If Not blnRename Then Exit Sub
        blnRename = False
        trvExplorer.OptionsBehavior.Editable = False
        Try
            Dim strId As String = TreeNodeId(e.Node)
            If strId = "" OrElse CStr(e.Value & "") = strOldObjName Then Exit Sub
            If RenameFileFolder(strId, CStr(e.Value & "")) Then
                EditHashTable(IO.Path.GetFileName(CStr(If(e.Node.ParentNode Is Nothing, "DV", e.Node.ParentNode("PATH")))), True)
                setTabPageImage()
            Else
                e.Node.SetValue(0, strOldObjName)
            End If
        Catch ex As Exception
            e.Node.SetValue(0, strOldObjName)
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub mnuSelectAll_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuSelectAll.ItemClick
        If gvActiveView Is Nothing Then Exit Sub
        blnClickOnGrid = True
        gvActiveView.SelectAll()
        GridSelectionMenu(False, "E", "N", True)
    End Sub
#End Region

#Region " Tabs "
    ''' <summary>Open in New Tab: the folder of the tree or of the grid's row opens in a tab of its own.</summary>
    Private Sub mnuOpenNewTab_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuOpenNewTab.ItemClick, popOpenNewTabGrid.ItemClick, popOpenNewtabTree.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popOpenNewtabTree}, New BarItem() {popOpenNewTabGrid})
            Dim strPath As String
            If blnTree Then
                If trvExplorer.FocusedNode Is Nothing Then Exit Sub
                strPath = CStr(trvExplorer.FocusedNode("PATH"))
            Else
                If CStr(gvActiveView.GetFocusedRowCellValue("TAG") & "") <> "b" Then Exit Sub
                strPath = CStr(gvActiveView.GetFocusedRowCellValue("PATH"))
            End If
            If selectTabPage(strPath) Then Exit Sub
            tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
            OpenFolderInNewTab = True
            Try
                If blnTree Then
                    FillTabPage()
                Else
                    OpenLocation(strPath)
                End If
            Finally
                OpenFolderInNewTab = False
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>New Tab of the tab's menu: an empty tab, chosen; the next folder opened fills it.</summary>
    Private Sub popTabNewTab_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popTabNewTab.ItemClick
        tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
        If tcmain.SelectedTabPage.Controls.Count > 0 Then AddTabPage()
        tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
    End Sub

    Private Sub popTabRefresh_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popTabRefresh.ItemClick
        mnuRefresh_ItemClick(sender, e)
    End Sub

    Private Sub mnuCloseTab_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuCloseTab.ItemClick, popTabClose.ItemClick, popCloseTabGridBlank.ItemClick
        If tcmain.SelectedTabPage IsNot Nothing Then CloseTab(tcmain.SelectedTabPage)
    End Sub

    ''' <summary>Close All Tabs: every tab but the selected one and the spare empty tab is closed.</summary>
    Private Sub popTabCloseAll_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popTabCloseAll.ItemClick
        Dim pageKeep As XtraTabPage = tcmain.SelectedTabPage
        For Each page As XtraTabPage In New ArrayList(tcmain.TabPages)
            If page Is pageKeep OrElse page Is tcmain.TabPages(tcmain.TabPages.Count - 1) Then Continue For
            CloseTab(page)
        Next
        If pageKeep IsNot Nothing AndAlso tcmain.TabPages.Contains(pageKeep) Then tcmain.SelectedTabPage = pageKeep
    End Sub

    ''' <summary>A right click on a tab's header chooses it and shows the tab's menu.</summary>
    Private Sub tcmain_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tcmain.MouseUp
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim tabs As TabControl = tcmain
        For i As Integer = 0 To tabs.TabCount - 1
            If tabs.GetTabRect(i).Contains(e.Location) Then
                tcmain.SelectedTabPage = CType(tabs.TabPages(i), XtraTabPage)
                popTabPage.ShowPopup(tcmain.PointToScreen(e.Location))
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Up one folder: the parent of the folder shown is opened.</summary>
    Private Sub tbtnUpfolder_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnUpfolder.ItemClick
        Dim node As TreeListNode = trvExplorer.FocusedNode
        If node Is Nothing OrElse node.ParentNode Is Nothing Then Exit Sub
        blnClickOnGrid = False
        trvExplorer.SetFocusedNode(node.ParentNode)
    End Sub
#End Region

End Class
