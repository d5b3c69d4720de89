' Keeps the watch-folder tree on this form in step with the database and the disk, and shows a
' document count beside each top-level watch folder. RefershServerWF walks the tree: nodes whose
' WFSTATUS is True are reloaded from the WATCHFOLDER and WATCHFILEFOLDERSTRUCTURE tables through
' addChildNodeWatchFolder, which prunes stale children with IsWatchFolderExist and appends new
' rows. Other expanded nodes go to RefreshWFLocal, which compares their children with the folders
' found on disk. Collapsed nodes lose their loaded children, so BeforeExpand fills them again
' lazily. Counts are kept in arrwf, keyed by node Tag, and CustomDrawNodeCell appends them to
' level-one node text.
Imports DVCommon

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ' To check the mouse clicked or key universal arrow refresh
#Region "Methods"

    ' Refresh the Watch Folder From Server
    Sub RefershServerWF(ByVal trvnode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Try
            ' bolnodeFA is a form-level flag, so only the first call ever loads trvnode's own
            ' children here; later calls only re-sync the nodes below, and recursive calls never
            ' reload the root again.
            If bolnodeFA = False Then
                bolnodeFA = True
                addChildNodeWatchFolder(trvnode)
            End If
            ' Each child takes one of three paths. A child with no loaded children just gets an
            ' expand glyph. A collapsed child with loaded children has them discarded, so the next
            ' expand finds FirstNode empty and BeforeExpand loads them fresh. An expanded child is
            ' synced now.
            For Each trnode As DevExpress.XtraTreeList.Nodes.TreeListNode In trvnode.Nodes
                If trnode.FirstNode Is Nothing Then
                    trnode.HasChildren = True
                ElseIf trnode.Expanded = False And Not trnode.FirstNode Is Nothing Then
                    trnode.Nodes.Clear()                ' clear the child node and expand glyph to + 
                    trnode.HasChildren = True           'and again take plus sign
                ElseIf Not trnode.FirstNode Is Nothing And trnode.Expanded = True Then
                    ' WFSTATUS False means the node mirrors the file system and is checked against
                    ' the disk. True means it is database-backed: its children are re-synced and
                    ' then walked the same way.
                    If trnode("WFSTATUS") = False Then
                        RefreshWFLocal(trnode)
                    Else
                        addChildNodeWatchFolder(trnode)
                        RefershServerWF(trnode)
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' Add the child node (counter) for selected parent node
    Private Sub addChildNodeWatchFolder(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim strPath As String
        Dim dtMain As New DataSet
        Try
            ' Picks the query by the node's Tag prefix. LW loads this user's local folders on this
            ' computer. SW loads global folders: all of them for an admin, otherwise only those
            ' granted to the user directly or through one of the user's groups. Any other node
            ' with WFSTATUS True loads subfolders whose FOLDERHEADER is the FFID of the row
            ' matching the node's name and path columns.
            If node.Tag.ToString.StartsWith("LW") Then  ' LW mean Local Watch Folder handled
                dtMain = objDB.cmdDataset("SELECT WFID AS ID,FOLDERNAME AS FOLDERNAME,FOLDERPATH AS PATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE USERID = '" & Replace(strUserId.ToString, "'", "''") & "' AND LOCAL_GLOBALWATCHFOLDER = " & 0 & " AND COMPUTERNAME = '" & Replace(strComputerName, "'", "''") & "' ORDER BY FOLDERNAME")

            ElseIf node.Tag.ToString.StartsWith("SW") Then  ' SW mean Server Watch Folder handled
                If blnIsAdmin = True Then
                    dtMain = objDB.cmdDataset("SELECT WFID  AS ID,FOLDERNAME AS FOLDERNAME,FOLDERPATH AS PATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 1 & " AND WF_DELETED_MARKED='False' AND LOCATION IS NULL ORDER BY FOLDERNAME")

                Else
                    dtMain = objDB.cmdDataset(String.Format("SELECT DISTINCT(WF.WFID) AS ID,WF.FOLDERNAME AS FOLDERNAME,WF.FOLDERPATH AS PATH,WF.INCLUDESUBFOL FROM WATCHFOLDER WF JOIN WATCHFOLDERSECURITY " &
                                                            "WFS ON WFS.WFID=WF.WFID WHERE WF.LOCAL_GLOBALWATCHFOLDER = 1 AND WF.LOCATION IS NULL AND WF.WF_DELETED_MARKED='False' AND (WFS.USERID='{0}' OR  WFS.USERID " &
                                                            "IN(SELECT GROUPID FROM USERGROUP WHERE USERID='{0}'))", Replace(strUserId, "'", "''")))
                End If
            ElseIf node("WFSTATUS") = True Then ' file and folder handled here
                dtMain = objDB.cmdDataset(String.Format("SELECT FFID AS ID, FOLDERHEADER, FFNAME AS FOLDERNAME, PHYSICALPATH AS PATH FROM WATCHFILEFOLDERSTRUCTURE WHERE  FFID LIKE 'WD%' AND (FOLDERHEADER =  " & _
                                                        "(SELECT FFID FROM WATCHFILEFOLDERSTRUCTURE AS WATCHFILEFOLDERSTRUCTURE_1  WHERE (FFNAME = '{0}') AND (PHYSICALPATH = '{1}'))) ORDER BY FFNAME", Replace(node(0), "'", "''"), Replace(node(1), "'", "''")))
            End If
            ' lstchildNode collects the names of existing children that still exist in the
            ' database, so the append loop below adds only rows whose FOLDERNAME is not already
            ' shown.
            Dim lstchildNode As New ArrayList
            Dim cnt As Short
            ' Walks backwards so that deleting a child does not shift the indexes still to be
            ' visited. cnt is a Short, so the count must stay within its range.
            For cnt = node.Nodes.Count - 1 To 0 Step -1
                If IsWatchFolderExist(node.Nodes(cnt)(0).ToString, node.Nodes(cnt)(1).ToString, node.Tag.ToString, node.Nodes(cnt).Tag) = True Then
                    lstchildNode.Add(node.Nodes(cnt)(0).ToString)
                Else
                    trvWF.DeleteNode(node.Nodes(cnt))
                End If

            Next
            Dim cntr As Integer
            For cntr = 0 To dtMain.Tables(0).Rows.Count - 1
                If lstchildNode.Contains(dtMain.Tables(0).Rows(cntr).Item("FOLDERNAME")) = False Then
                    Dim trnode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    If node.Tag.ToString.StartsWith("SW") Or node.Tag.ToString.StartsWith("LW") Then
                        ' The last AppendNode argument is the state image index: 26 for folders
                        ' under the LW and SW roots, 0 for deeper folders. Both the image and the
                        ' selected-image index are -1.
                        trnode = trvWF.AppendNode(New Object() {dtMain.Tables(0).Rows(cntr).Item("FOLDERNAME")}, node.Id, -1, -1, 26)
                    Else
                        trnode = trvWF.AppendNode(New Object() {dtMain.Tables(0).Rows(cntr).Item("FOLDERNAME")}, node.Id, -1, -1, 0)
                    End If
                    trnode.Tag = dtMain.Tables(0).Rows(cntr).Item("ID").ToString
                    ' HasChildren is forced True so the node shows an expand glyph before anything
                    ' below it is loaded.
                    trnode.HasChildren = True
                    ' The child inherits WFSTATUS, which decides whether RefershServerWF later
                    ' syncs it from the database or from disk.
                    trnode("WFSTATUS") = node("WFSTATUS")

                    ' For server folders the count is read directly: rows of
                    ' WATCHFILEFOLDERSTRUCTURE with this WFID and a non-zero FFSIZE. It is
                    ' inserted into arrwf or overwrites the old entry. For example, ID 12 with
                    ' five such rows gives arrwf("12") = 5.
                    If node.Tag.ToString.StartsWith("SW") Then

                        ' No of file in Main Node Counting of no of Document Under the Select WFID
                        Dim intTotalFile As Integer = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM [WATCHFILEFOLDERSTRUCTURE] WHERE WFID=" & dtMain.Tables(0).Rows(cntr).Item("ID").ToString & _
                                                                                        " AND FFSIZE<>0", False)

                        ' Arrwf is the collection of Document under,Diffrent File Node Selected
                        If arrwf.Contains(dtMain.Tables(0).Rows(cntr).Item("ID").ToString) = True Then
                            arrwf(dtMain.Tables(0).Rows(cntr).Item("ID").ToString) = intTotalFile
                        Else
                            arrwf.Add(dtMain.Tables(0).Rows(cntr).Item("ID").ToString, intTotalFile)
                        End If
                        ' Server nodes keep FOLDERNAME in WFPATH, not a path. The else branch
                        ' below relies on this when it looks a node up by WFPATH.
                        trnode("WFPATH") = dtMain.Tables(0).Rows(cntr).Item("FOLDERNAME")
                    Else
                        ' Non-server folders are seeded with a count of 0 only when no entry
                        ' exists yet. The real count comes later from a GetTotalFiles thread,
                        ' which receives the folder's DirectoryInfo, ID and root path in a
                        ' FileCount object.
                        If arrwf.Contains(dtMain.Tables(0).Rows(cntr).Item("ID").ToString) = False Then
                            arrwf.Add(dtMain.Tables(0).Rows(cntr).Item("ID").ToString, 0)
                        End If

                        Dim NodeBackground As New FileCount
                        NodeBackground.Path = New IO.DirectoryInfo(dtMain.Tables(0).Rows(cntr).Item("PATH"))
                        NodeBackground.ID = dtMain.Tables(0).Rows(cntr).Item("ID").ToString
                        NodeBackground.RootNode = dtMain.Tables(0).Rows(cntr).Item("PATH")
                        ' threadFileCount is reassigned for every row. Each thread is started and
                        ' then no longer referenced by this code, so several counts can run at the
                        ' same time.
                        threadFileCount = New Threading.Thread(AddressOf GetTotalFiles)
                        threadFileCount.Start(NodeBackground)

                        trnode("WFPATH") = dtMain.Tables(0).Rows(cntr).Item("PATH")
                    End If

                    If node.Tag.ToString.StartsWith("SW") Then
                        trnode("INCFOLDER") = dtMain.Tables(0).Rows(cntr).Item("INCLUDESUBFOL")
                    Else
                        ' Only server folders take INCFOLDER from their row's INCLUDESUBFOL. All
                        ' other nodes copy it from the parent, even though the LW query also
                        ' returns that column.
                        trnode("INCFOLDER") = node("INCFOLDER")
                    End If


                Else
                    ' The row is already shown, so no node is added. Server folders get a fresh
                    ' count and INCFOLDER update, and other folders start a new background count.
                    If node.Tag.ToString.StartsWith("SW") Then
                        Dim intTotalFile As Integer = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM [WATCHFILEFOLDERSTRUCTURE] WHERE WFID=" & dtMain.Tables(0).Rows(cntr).Item("ID").ToString & _
                                                                                                                " AND FFSIZE<>0", False)
                        If arrwf.Contains(dtMain.Tables(0).Rows(cntr).Item("ID").ToString) = True Then
                            arrwf(dtMain.Tables(0).Rows(cntr).Item("ID").ToString) = intTotalFile
                        Else
                            arrwf.Add(dtMain.Tables(0).Rows(cntr).Item("ID").ToString, intTotalFile)
                        End If
                        strPath = dtMain.Tables(0).Rows(cntr).Item("FOLDERNAME")
                        Dim trNodeLocthFolder As DevExpress.XtraTreeList.Nodes.TreeListNode
                        ' FindNodeByFieldValue returns the first node in the whole tree whose
                        ' WFPATH equals this folder name. That is why server nodes store the name
                        ' in WFPATH.
                        trNodeLocthFolder = trvWF.FindNodeByFieldValue("WFPATH", strPath)
                        trNodeLocthFolder("INCFOLDER") = dtMain.Tables(0).Rows(cntr).Item("INCLUDESUBFOL")

                    Else
                        If arrwf.Contains(dtMain.Tables(0).Rows(cntr).Item("ID").ToString) = False Then
                            arrwf.Add(dtMain.Tables(0).Rows(cntr).Item("ID").ToString, 0)
                        End If
                        Dim NodeBackground As New FileCount
                        NodeBackground.Path = New IO.DirectoryInfo(dtMain.Tables(0).Rows(cntr).Item("PATH"))
                        NodeBackground.ID = dtMain.Tables(0).Rows(cntr).Item("ID").ToString
                        NodeBackground.RootNode = dtMain.Tables(0).Rows(cntr).Item("PATH")
                        threadFileCount = New Threading.Thread(AddressOf GetTotalFiles)
                        threadFileCount.Start(NodeBackground)
                    End If

                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
        ' Runs after the Try block, so the DataSet is disposed whether or not an exception was
        ' caught.
        dtMain.Dispose()
    End Sub

    ''' <summary>
    ''' Returns False only when cmdExecuteScalar yields "-1", which the code treats as no matching
    ''' row. LW nodes must match WFID, trimmed name and path. SW nodes must match WFID and name, not
    ''' be marked deleted, and have no LOCATION; the path is not checked. Other nodes match FFNAME
    ''' and PHYSICALPATH.
    ''' </summary>
    Function IsWatchFolderExist(ByVal strFname As String, ByVal strFPath As String, ByVal strMainNode As String, ByVal strTag As String) As Boolean
        Try
            If strMainNode.StartsWith("LW") Then  ' LW mean Local Watch Folder handled
                If objDB.cmdExecuteScalar("SELECT WFID FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 0 & " AND WFID='" & Replace(strTag, "'", "''") & "' AND FOLDERNAME='" & Replace(strFname.Trim, "'", "''") & "' AND FOLDERPATH='" & Replace(strFPath, "'", "''") & "'", False) = "-1" Then Return False

            ElseIf strMainNode.StartsWith("SW") Then  ' SW mean Server Watch Folder handled
                If objDB.cmdExecuteScalar("SELECT WFID FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 1 & " AND WFID='" & Replace(strTag, "'", "''") & "' AND WF_DELETED_MARKED='False' AND LOCATION IS NULL AND FOLDERNAME='" & Replace(strFname, "'", "''") & "'", False) = "-1" Then Return False

            Else
                If objDB.cmdExecuteScalar(String.Format("SELECT FFNAME FROM WATCHFILEFOLDERSTRUCTURE WHERE (FFNAME = '{0}') AND (PHYSICALPATH = '{1}')", Replace(strFname, "'", "''"), Replace(strFPath, "'", "''")), False) = "-1" Then Return False
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            ' The exception is rethrown after being logged, so addChildNodeWatchFolder's own
            ' handler logs it a second time and stops pruning.
            Throw ex
        End Try
    End Function

#End Region 'Methods

#Region "Events"

    ' Refresh the Watch Folder Tree value
    Sub RefreshWFLocal(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)

        'Refresh watch folder local tree. it delete olf watch folder and add a new watch folder.
        Try

            ' Recursive sync of one node and its loaded subtree with the disk. Nodes that were
            ' never expanded only have their expand glyph corrected.
            If (node Is Nothing) Then
                Return
            End If

            ' This node is skipped entirely, and none of its subtree is touched.
            If node("WFPATH") = "::{208D2C60-3AEA-1069-A2D7-08002B30309D}" AndAlso node.Tag = "MN" Then
                Return
            End If

            ' These nodes are containers only. Their own children are synced recursively, but
            ' their WFPATH is never listed on disk.
            If node.Tag = "LW" OrElse node("WFPATH") = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}" Then

                For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
                    RefreshWFLocal(n)
                Next n
                Return

            Else
                ' Only nodes whose children are already loaded are compared entry by entry with
                ' the directories on disk.
                If Not node.FirstNode Is Nothing Then

                    Dim dirs As String() = System.IO.Directory.GetDirectories(node("WFPATH"))
                    Dim filelist As New ArrayList(dirs.Length)
                    For Each fold As String In dirs
                        filelist.Add(fold)
                    Next fold

                    Dim temp As New ArrayList(node.Nodes.Count)

                    ' Walks backwards so deletions do not disturb the remaining indexes. Children
                    ' whose WFPATH is no longer on disk are removed, and the survivors are kept in
                    ' temp. The string comparison is exact and case-sensitive.
                    For cnt As Short = node.Nodes.Count - 1 To 0 Step -1 ' from dataset 
                        If Not filelist.Contains(node.Nodes(cnt)("WFPATH")) Then
                            trvWF.DeleteNode(node.Nodes(cnt))

                        Else
                            temp.Add(node.Nodes(cnt)("WFPATH"))
                        End If

                    Next

                    For Each filename As String In filelist

                        ' Only directories not already shown are appended.
                        If Not temp.Contains(filename) Then
                            Dim dirInfo As New System.IO.DirectoryInfo(filename)


                            ' don't show hidden and system folder
                            If dirInfo.Attributes <> CType(&H2416, System.IO.FileAttributes) AndAlso dirInfo.Attributes <> CType((System.IO.FileAttributes.Hidden Or System.IO.FileAttributes.Directory), System.IO.FileAttributes) AndAlso dirInfo.Attributes <> CType(System.IO.FileAttributes.ReadOnly Or _
                                System.IO.FileAttributes.Hidden Or _
                                System.IO.FileAttributes.Directory, System.IO.FileAttributes) AndAlso dirInfo.Attributes <> CType((System.IO.FileAttributes.Hidden Or System.IO.FileAttributes.System Or _
                                    System.IO.FileAttributes.Directory), System.IO.FileAttributes) Then

                                'don't show recycle and backup folder
                                If StrComp(filename.Substring(filename.LastIndexOf("\") + 1), My.Resources.Windows_SVI, CompareMethod.Text) <> 0 AndAlso Not (node.RootNode.Tag = "LW" AndAlso System.IO.Path.GetFileName(filename.Substring(filename.LastIndexOf("\") + 1).ToUpper(Cl)) = "BACKUPDATA_MELRANEX".ToUpper(Cl)) Then
                                    ' The name after the last backslash is compared, ignoring
                                    ' case, with My.Resources.Windows_SVI. Under the LW root it is
                                    ' also compared with BACKUPDATA_MELRANEX.
                                    Dim strFilename As String = filename.Substring(filename.LastIndexOf("\") + 1)
                                    ' New children are filesystem folders. They get column 1 set
                                    ' to the full path and inherit the parent's Tag, so their
                                    ' later syncs follow this same branch.
                                    Dim child As DevExpress.XtraTreeList.Nodes.TreeListNode = trvWF.AppendNode(New Object() {strFilename}, node.Id, -1, 1, 1)
                                    child(1) = filename
                                    child.Tag = node.Tag

                                    ' The expand glyph is shown only when the new folder has
                                    ' subdirectories.
                                    If System.IO.Directory.GetDirectories(filename).Length > 0 Then
                                        child.HasChildren = True
                                    End If
                                End If
                            End If
                        End If

                    Next filename

                Else
                    ' Children were never loaded, so only the glyph is corrected by checking
                    ' whether subdirectories exist.
                    If node.HasChildren = False Then
                        Dim strWFPath() As String = System.IO.Directory.GetDirectories(node("WFPATH").ToString)
                        If strWFPath.Length > 0 Then
                            node.HasChildren = True
                        End If
                    End If
                End If
            End If


            ' Recurses into every child, including those just appended, so the whole loaded
            ' subtree matches the disk.
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes ' from tree
                RefreshWFLocal(n)
            Next n

            ' Removes a stale expand glyph when the folder no longer has subdirectories.
            If node.HasChildren = True Then
                Dim strWFPath() As String = System.IO.Directory.GetDirectories(node("WFPATH").ToString)
                If strWFPath.Length <= 0 Then
                    node.HasChildren = False
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Any I/O failure, such as a missing folder, ends the sync of this node and its
            ' remaining subtree. The error is logged, but the caller's loop goes on.
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub trvWF_AfterCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvWF.AfterCollapse
        Try
            trvWF.BestFitVisibleOnly = True
            ' Refits the name column to the visible nodes after a collapse changes which nodes are
            ' shown.
            trvWF.Columns(0).BestFit()
            If Me.Visible = True Then
                ' colNode was captured in BeforeCollapse. The grid is refilled only when
                ' collapsing changed the focused node, for example when the collapsed branch held
                ' the focus.
                If colNode IsNot trvWF.FocusedNode Then
                    FillWFGrid()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub trvWF_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvWF.AfterExpand
        Try
            trvWF.BestFitVisibleOnly = True
            trvWF.Columns(0).BestFit()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvWF_BeforeCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles trvWF.BeforeCollapse
        Try
            trvWF.BestFitVisibleOnly = True
            trvWF.Columns(0).BestFit()
            ' Saves the focus before collapsing so AfterCollapse can tell whether it moved.
            colNode = trvWF.FocusedNode
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub trvWF_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles trvWF.BeforeExpand
        Try
            ' Children are loaded lazily, only when the node has none yet. The second argument to
            ' FillWFTreeFirstLevel is 0 for LW and 1 for SW, matching the LOCAL_GLOBALWATCHFOLDER
            ' values used in the queries.
            If e.Node.FirstNode Is Nothing Then
                Select Case e.Node.Tag
                    Case "LW"
                        WaitCursor()
                        FillWFTreeFirstLevel(e.Node, 0)
                        DefaultCursorSB()
                    Case "SW"
                        WaitCursor()
                        FillWFTreeFirstLevel(e.Node, 1)
                        DefaultCursorSB()
                    Case Else
                        WaitCursor()
                        FillWFTree(e.Node)
                        DefaultCursorSB()
                End Select

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvWF_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles trvWF.CustomDrawNodeCell
        Try
            ' Only level-one nodes, the watch folders themselves, show a count. It is read from
            ' arrwf by the node's Tag, which holds the folder ID. For example, "Invoices" with
            ' arrwf("12") = 5 is drawn as "Invoices (5)".
            If e.Node.Level = 1 Then
                Dim s As Integer
                s = arrwf(e.Node.Tag)
                e.CellText = e.Node(0) + " (" & s & ")"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvWF_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvWF.KeyUp
        Try
            ' Clears the click flag so shared code can tell this refresh came from the keyboard.
            blnWFClickGrid = False  ' Key Refresh WF grid
            ' Navigation and confirm keys leave the tree read-only by turning off editing for the
            ' tree and both columns.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
                trvWF.OptionsBehavior.Editable = False
                trvWF.Columns(1).OptionsColumn.AllowEdit = False
                trvWF.Columns(0).OptionsColumn.AllowEdit = False
            End If
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                ' Up and Down have already moved the focus, so the grid is refilled for the new
                ' node.
                FillWFGrid()
            ElseIf e.KeyCode = Keys.Right Then
                ' Expanding raises BeforeExpand, which loads children that are not yet loaded.
                trvWF.FocusedNode.Expanded = True
            ElseIf e.KeyCode = Keys.Left Then
                ' Left collapses an expanded node. Otherwise it moves the focus to the parent and
                ' refills the grid. At a root, nothing happens.
                If trvWF.FocusedNode.Expanded = True Then
                    trvWF.FocusedNode.Expanded = False
                ElseIf Not trvWF.FocusedNode.ParentNode Is Nothing Then
                    trvWF.SetFocusedNode(trvWF.FocusedNode.ParentNode)
                    FillWFGrid()
                End If
            End If
            If e.KeyCode = Keys.Apps Then
                ' The context-menu key is turned into a synthetic right-click near the focused
                ' node's row. If the row has no view info, such as when it is scrolled out of
                ' view, no menu is shown.
                Dim aInfo As DevExpress.XtraTreeList.ViewInfo.RowInfo = TryCast(trvWF.ViewInfo.RowsInfo(trvWF.FocusedNode), DevExpress.XtraTreeList.ViewInfo.RowInfo)
                If aInfo IsNot Nothing Then
                    ' Show menu inside the node bounds, 10 pixels away from its top left corner.
                    trvWF_MouseUp(sender, New MouseEventArgs(MouseButtons.Right, 1, aInfo.StateImageBounds.X + 10, aInfo.Bounds.Y + 10, 0))
                End If
            End If
            ' The filing button is disabled after every key release, whatever the key.
            btnFilling.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region 'Events
End Class
