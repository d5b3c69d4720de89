' Builds and drives the watch-folder tree and the filing-location tree on this form.
' InitWatchFolderNodeTree creates a local root and a server root, and FillWFTreeFirstLevel hangs
' each user's watch folders under them from the WATCHFOLDER table. FillWFTree then loads deeper
' levels on demand, from the local disk or from WATCHFILEFOLDERSTRUCTURE rows. Node columns
' WFPATH, WFSTATUS and INCFOLDER, plus each node's Tag, carry the state every later step reads:
' WFSTATUS False means disk, True means database. Local file counts are gathered on background
' threads into arrwf and repainted through the UI thread.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports MelraNexApp.MelraNexBL
Imports GdPicture10.DocumentViewer
Imports DevExpress.Data
Imports DevExpress.Data.Utils
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.XtraGrid
Imports System.Threading
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Registrator
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraTreeList.Extensions
Imports Microsoft.Win32
Imports DVCommon

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reacts to every mouse release on the watch-folder tree: a left click refreshes the grid and
    ''' clears the filing inputs, a right click may open the popup, and an open document viewer is
    ''' always switched back to the grid.
    ''' </summary>
    Private Sub trvWF_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvWF.MouseUp
        Try
            blnWFClickGrid = False
            trvWF.Select()
            ' The hit test uses the event's client coordinates, so it reports which part of the
            ' tree (cell, state image, header, empty space) was under the pointer.
            Dim hitinfo As TreeListHitInfo = trvWF.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = MouseButtons.Left Then
                ' HitInfoType is compared by its enum name, so only a click on a node's cell or
                ' state image refreshes the grid; clicks elsewhere skip straight to the viewer
                ' check below.
                If hitinfo.HitInfoType.ToString = "Cell" Or hitinfo.HitInfoType.ToString = "StateImage" Then
                    blnWFClickGrid = False
                    Dim aFoldeName(0) As String
                    aFoldeName(0) = trvWF.FocusedNode("WFPATH").ToString
                    FillWFGrid()
                    ' The file name, its Tag, batch description and notes are reset while
                    ' blnUpdating is True, and it is set back to False afterwards.
                    blnUpdating = True
                    mruFlnmWF.Text = ""
                    mruFlnmWF.Tag = ""
                    txtBatDesc.Text = ""
                    txtNotes.Text = ""
                    blnUpdating = False
                End If
            ElseIf e.Button = MouseButtons.Right Then
                ' Focus moves to the node under the pointer first, so WFPATH and Tag below come
                ' from the right-clicked node and not from the one focused before.
                trvWF.SetFocusedNode(hitinfo.Node)
                If hitinfo.HitInfoType.ToString = "Cell" Or hitinfo.HitInfoType.ToString = "StateImage" Then
                    blnWFClickGrid = False
                    Dim aFoldeName(0) As String
                    aFoldeName(0) = trvWF.FocusedNode("WFPATH").ToString
                    FillWFGrid()
                    ' Among the tags set in this file, "LW" is held only by the local root:
                    ' first-level nodes carry a WFID and deeper nodes inherit it or carry an FFID.
                    ' So the popup opens only when the local root is right-clicked, and "SW" does
                    ' nothing.
                    Select Case trvWF.FocusedNode.Tag
                        Case "LW"
                            popupWF.ShowPopup(trvWF.PointToScreen(New System.Drawing.Point(e.X, e.Y)))
                        Case "SW"
                    End Select
                End If
            End If
            ' Runs for any button and any hit area: the open document is closed, the grid
            ' reloaded, and the grid mode picked from the focused node's root tag before the grid
            ' panel is brought to the front.
            If ViewMode = ViewerMode.LWViewer Or ViewMode = ViewerMode.SWViewer Then
                GdViewerWatchFolder.CloseDocument()
                FillWFGrid()

                If trvWF.FocusedNode.RootNode.Tag = "LW" Then
                    ViewMode = ViewerMode.LWGrid
                ElseIf trvWF.FocusedNode.RootNode.Tag = "SW" Then
                    ViewMode = ViewerMode.SWGrid
                End If
                pnlGrid.BringToFront()
                PnlViewer.SendToBack()
            End If
            ' The filing button is disabled after every mouse release, even when no node was hit.
            btnFilling.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' InitWatchFolderNodeTree catches and logs its own exceptions, so this wrapper's handler only
    ''' shows the message and does not log it.
    ''' </summary>
    Private Sub LoadWatchFoldersTree()
        Try
            InitWatchFolderNodeTree()
        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Adds the two root nodes; it must run before FillWFTreeFirstLevel, which takes one of them as
    ''' its parent and copies its WFSTATUS.
    ''' </summary>
    Public Sub InitWatchFolderNodeTree()

        Try
            trvWF.BeginUnboundLoad()
            Dim ParentNode As TreeListNode = trvWF.AppendNode(New Object() {My.Resources.Watch_LCF}, -1, -1, -1, 23)
            ParentNode.Tag = "LW"
            ' HasChildren is forced True so the expand button appears before any child exists,
            ' which lets children be loaded only when the node is opened.
            ParentNode.HasChildren = True
            ParentNode("WFPATH") = "LW"
            ' WFSTATUS False marks the local branch: every descendant copies it, and FillWFTree
            ' then reads folders from disk instead of the database.
            ParentNode("WFSTATUS") = False
            ParentNode("INCFOLDER") = True
            Dim ParentNode1 As DevExpress.XtraTreeList.Nodes.TreeListNode = trvWF.AppendNode(New Object() {My.Resources.Watch_SWF}, -1, -1, -1, 24)
            ParentNode1.Tag = "SW"
            ParentNode1.HasChildren = True
            ParentNode1("WFPATH") = "SW"
            ' The server root gets no INCFOLDER value; its first-level children take theirs from
            ' the INCLUDESUBFOL column.
            ParentNode1("WFSTATUS") = True
            trvWF.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Thread entry point that counts all files under a local watch folder; the argument is typed
    ''' Object because it is started through a parameterized Thread. It recurses into every
    ''' subfolder, returning the subtree total and posting progress for the folder's ID to arrwf.
    ''' </summary>
    Public Function GetTotalFiles(ByVal folderfileCount As Object) As Integer
        Try

            Dim Path As IO.DirectoryInfo = CType(folderfileCount, FileCount).Path
            Dim ID As String = CType(folderfileCount, FileCount).ID
            Dim RootNode As String = CType(folderfileCount, FileCount).RootNode
            ' Only the folder named BACKUPDATA_MELRANEX (any case) is skipped, with its whole
            ' subtree, so it adds 0. The same folder is also left out of the local tree in
            ' FillWFTree, so the count and the tree agree.
            If Path.Name.ToUpper(Cl_En) <> "BACKUPDATA_MELRANEX" Then
                ' The function name serves as the running total, starting at 0, and first takes
                ' the files sitting directly in this folder.
                GetTotalFiles += Path.GetFiles.Length
                Dim oDir As IO.DirectoryInfo
                For Each oDir In Path.GetDirectories
                    Dim aFolderFileCount As New FileCount
                    aFolderFileCount.Path = oDir
                    aFolderFileCount.ID = ID
                    aFolderFileCount.RootNode = RootNode
                    ' Each subfolder is counted with the same ID and RootNode, so every recursion
                    ' level reports to the same arrwf entry and tree node.
                    GetTotalFiles += GetTotalFiles(aFolderFileCount)
                Next
                ' The total is copied into a local so the value posted to the UI thread is fixed
                ' at this moment.
                Dim aTotal As Integer = GetTotalFiles
                ' Every recursion level posts its own subtotal, the deepest levels first, and the
                ' outermost call posts last, once all recursion has returned. The UI thread runs
                ' these posts in order, so arrwf ends with the full count. Example: a root holding
                ' 3 files with subfolders A (2) and B (1) posts 2, then 1, then 6.
                trvWF.BeginInvoke(New MethodInvoker(Sub()
                                                        ' Only an entry seeded by FillWFTreeFirstLevel is
                                                        ' updated; a key missing from arrwf is not added
                                                        ' here.
                                                        If arrwf.Contains(ID) Then
                                                            arrwf(ID) = aTotal
                                                        End If
                                                        ' The node is found by WFPATH because
                                                        ' FillWFTreeFirstLevel stores FOLDERPATH both there
                                                        ' and in RootNode, so it is the first-level local
                                                        ' node that is redrawn.
                                                        trvWF.InvalidateNode(trvWF.FindNodeByFieldValue("WFPATH", RootNode))
                                                    End Sub))
                Return GetTotalFiles
            Else
                Return 0
            End If

        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Appends one node per watch folder under parNode, queries the database by type (0 local,
    ''' otherwise global), seeds arrwf with each folder's count and gathers the properties and
    ''' descriptions of those folders.
    ''' </summary>
    Public Sub FillWFTreeFirstLevel(ByVal parNode As TreeListNode, ByVal WatchFolerType As Integer)

        Try
            Dim strSQL As String
            Dim objds As DataSet
            Dim aTrvNode As TreeListNode
            objds = New DataSet
            If WatchFolerType = 0 Then
                ' Local folders are scoped to the current user and computer; apostrophes are
                ' doubled so the quoted values stay inside their SQL literals.
                strSQL = String.Format("SELECT WFID,FOLDERNAME,FOLDERPATH,INCLUDESUBFOL,DESCRIPTION FROM WATCHFOLDER WHERE USERID = '{0}'" _
                    & " AND LOCAL_GLOBALWATCHFOLDER = {1} AND COMPUTERNAME = '{2}' ORDER BY FOLDERNAME", Replace(strUserId, "'", "''"), WatchFolerType, Replace(strComputerName, "'", "''"))
                objds = objDB.cmdDataset(strSQL)
            Else
                ' Administrators see every global folder that is not marked deleted and has no
                ' LOCATION.
                If blnIsAdmin = True Then
                    strSQL = String.Format("SELECT WFID,FOLDERNAME,FOLDERPATH,INCLUDESUBFOL,DESCRIPTION FROM WATCHFOLDER " _
                    & "WHERE LOCAL_GLOBALWATCHFOLDER = {0} AND WF_DELETED_MARKED='False' AND LOCATION IS NULL ORDER BY FOLDERNAME", WatchFolerType)
                    objds = objDB.cmdDataset(strSQL)
                Else
                    ' Other users reach a folder through a security row for their own ID or for
                    ' any group they belong to; DISTINCT keeps a folder granted both ways from
                    ' appearing twice.
                    strSQL = String.Format("SELECT DISTINCT(WF.WFID),WF.FOLDERNAME,WF.FOLDERPATH,WF.DESCRIPTION," _
                    & "WF.INCLUDESUBFOL,DESCRIPTION FROM WATCHFOLDER WF JOIN WATCHFOLDERSECURITY WFS ON WFS.WFID=WF.WFID WHERE WF.LOCAL_GLOBALWATCHFOLDER = 1 AND (WFS.USERID='{0}'" _
                    & " OR  WFS.USERID IN(SELECT GROUPID FROM USERGROUP WHERE USERID='{0}')) AND WF.WF_DELETED_MARKED='False' AND LOCATION IS NULL ORDER BY FOLDERNAME", Replace(strUserId, "'", "''"))
                    objds = objDB.cmdDataset(strSQL)
                End If

            End If

            trvWF.BeginUnboundLoad()
            Try
            For i As Integer = 0 To objds.Tables(0).Rows.Count - 1

                aTrvNode = trvWF.AppendNode(New Object() {objds.Tables(0).Rows(i).Item("FOLDERNAME").ToString}, parNode.Id, -1, -1, 26)
                aTrvNode.Tag = objds.Tables(0).Rows(i).Item("WFID").ToString
                ' Set True so FillWFTree runs when the node is first expanded.
                aTrvNode.HasChildren = True
                If WatchFolerType = 0 Then
                    ' The entry is seeded with 0 before the thread starts, so the thread's
                    ' Contains check finds it when it posts its count.
                    arrwf.Add(objds.Tables(0).Rows(i).Item("WFID").ToString, 0)
                    Dim aFolderFileCount As New FileCount
                    aFolderFileCount.Path = New IO.DirectoryInfo(objds.Tables(0).Rows(i).Item("FOLDERPATH"))
                    aFolderFileCount.ID = objds.Tables(0).Rows(i).Item("WFID").ToString
                    aFolderFileCount.RootNode = objds.Tables(0).Rows(i).Item("FOLDERPATH")
                    ' One counting thread is started per local folder; threadFileCount holds only
                    ' the most recently started one.
                    threadFileCount = New Thread(AddressOf GetTotalFiles)
                    threadFileCount.Start(aFolderFileCount)
                    aTrvNode("WFPATH") = objds.Tables(0).Rows(i).Item("FOLDERPATH")
                Else
                    ' Server counts come synchronously from the database, counting structure rows
                    ' of this WFID whose FFSIZE is not 0; the node's WFPATH is the folder name,
                    ' not a disk path.
                    Dim intTotalFiles As Integer = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM [WATCHFILEFOLDERSTRUCTURE] WHERE WFID=" & objds.Tables(0).Rows(i).Item("WFID").ToString & " AND FFSIZE<>0", False))
                    arrwf.Add(objds.Tables(0).Rows(i).Item("WFID").ToString, intTotalFiles)
                    aTrvNode("WFPATH") = objds.Tables(0).Rows(i).Item("FOLDERNAME")
                End If
                ' WFSTATUS is inherited from the root and later decides whether FillWFTree reads
                ' the disk or the database.
                aTrvNode("WFSTATUS") = parNode("WFSTATUS")
                aTrvNode("INCFOLDER") = objds.Tables(0).Rows(i).Item("INCLUDESUBFOL")

                Dim aTrefld As New ArrayList
                Dim aTvalues As New ArrayList
                Dim arun As New ArrayList
                Dim arundata As New ArrayList
                Dim adbtype As New ArrayList
                Dim alength As New ArrayList

                aTrefld.Add("ID")

                aTvalues.Add(gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "FFID"))
                arun.Add(1)
                adbtype.Add(SqlDbType.Char)
                alength.Add(10)

                Dim dtWatchFolderProp As New DataTable
                ' Each folder's properties are joined to their data types and merged into
                ' dtProp_WFServer, which builds up across all folders and calls; the WFID from Tag
                ' is placed unquoted in the SQL.
                strSQL = String.Format("SELECT WP.FOLDERNAME,WP.PROPERTYID,WP.PROPERTYVALUE,WP.WFID,PR.DATATYPE FROM WATCHFOLDERPROPERTY WP, PROPERTIES PR WHERE WP.PROPERTYID=PR.PROPERTYID AND WP.WFID={0}", aTrvNode.Tag)
                dtWatchFolderProp = objDB.cmdDataTable(strSQL)
                dtProp_WFServer.Merge(dtWatchFolderProp)

                ' Only folders with a non-empty description add a row; the two-column string table
                ' is created when the first such row arrives.
                If objds.Tables(0).Rows(i).Item("DESCRIPTION").ToString <> "" Then
                    If dtDesc_WFServer Is Nothing Then
                        dtDesc_WFServer = New DataTable
                        Dim WFIDColumn As New DataColumn("WFID", Type.GetType("System.String"))
                        Dim WFDESCColumn As New DataColumn("WFDESC", Type.GetType("System.String"))
                        Dim toDT(1) As DataColumn
                        toDT(0) = New DataColumn("WFID", Type.GetType("System.String"))
                        toDT(1) = New DataColumn("WFDESC", Type.GetType("System.String"))
                        dtDesc_WFServer.Columns.AddRange(toDT)
                        Dim aRow As DataRow = dtDesc_WFServer.NewRow()
                        aRow("WFID") = objds.Tables(0).Rows(i).Item("WFID")
                        aRow("WFDESC") = objds.Tables(0).Rows(i).Item("DESCRIPTION")
                        dtDesc_WFServer.Rows.Add(aRow)
                    Else
                        Dim aRow As DataRow = dtDesc_WFServer.NewRow()
                        aRow("WFID") = objds.Tables(0).Rows(i).Item("WFID")
                        aRow("WFDESC") = objds.Tables(0).Rows(i).Item("DESCRIPTION")
                        dtDesc_WFServer.Rows.Add(aRow)
                    End If

                End If
            Next
            Finally
                ' Done in Finally so the tree leaves unbound-load mode even when a row throws,
                ' before the outer handler logs the error.
                trvWF.EndUnboundLoad()
            End Try
            objds.Dispose()


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If


        End Try

    End Sub

    ''' <summary>
    ''' Loads one level of children under parNode, from the disk when its WFSTATUS is False,
    ''' otherwise from WATCHFILEFOLDERSTRUCTURE rows.
    ''' </summary>
    Public Sub FillWFTree(ByVal parNode As TreeListNode)
        Try

            Dim strSQL As String
            Dim aTreeNode As TreeListNode
            Dim objds As DataSet
            objds = New DataSet
            If parNode("WFSTATUS") = False Then
                Dim aFolders As String() = Directory.GetDirectories(parNode("WFPATH"))
                trvWF.BeginUnboundLoad()
                For Each aFolder As String In aFolders
                    Dim aFInfo As New DirectoryInfo(aFolder)
                    ' A value of 2 under Explorer's Advanced "Hidden" is the setting that hides
                    ' hidden items; the Else branch below applies the same attribute and name
                    ' filter.
                    If Registry.CurrentUser.OpenSubKey("SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\EXPLORER\ADVANCED").GetValue("HIDDEN") = 2 Then
                        ' Attributes are compared for exact equality, and a match falls into the
                        ' empty Then branch and is skipped. A folder carrying any extra flag, for
                        ' example Hidden, System, Directory plus Archive, matches none of them and
                        ' is shown.
                        If aFInfo.Attributes = &H2416 _
                          OrElse aFInfo.Attributes = (18) _
                          OrElse aFInfo.Attributes = (FileAttributes.ReadOnly + FileAttributes.Hidden + FileAttributes.Directory) _
                    OrElse aFInfo.Attributes = (FileAttributes.Hidden + FileAttributes.System + FileAttributes.Directory) Then
                        Else
                            ' Names equal to the Windows_SVI resource are skipped with case
                            ' ignored, and in the local tree only, BackupData_Melranex is hidden
                            ' too, which matches GetTotalFiles leaving it out of the count.
                            If StrComp(Path.GetFileName(aFolder), My.Resources.Windows_SVI, vbTextCompare) <> 0 _
                          AndAlso Not (parNode.RootNode.Tag = "LW" _
                          And Path.GetFileName(aFolder).ToUpper(Cl) = "BackupData_Melranex".ToUpper(Cl)) Then

                                aTreeNode = trvWF.AppendNode(New Object() {aFolder.Substring(aFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)

                                ' The expand button reflects real subfolders; HasFolder yields
                                ' False when the folder cannot be read.
                                aTreeNode.HasChildren = HasFolder(aFolder)
                                ' The Tag is copied down, so every local descendant carries the
                                ' WFID of its first-level watch folder.
                                aTreeNode.Tag = parNode.Tag
                                aTreeNode("WFPATH") = aFolder
                                aTreeNode("WFSTATUS") = parNode("WFSTATUS")
                                aTreeNode("INCFOLDER") = True
                            End If
                        End If
                    Else
                        If aFInfo.Attributes = &H2416 _
                            OrElse aFInfo.Attributes = (18) _
                            OrElse aFInfo.Attributes = (FileAttributes.ReadOnly + FileAttributes.Hidden + FileAttributes.Directory) _
                        OrElse aFInfo.Attributes = (FileAttributes.Hidden + FileAttributes.System + FileAttributes.Directory) Then
                        Else
                            If StrComp(Path.GetFileName(aFolder), My.Resources.Windows_SVI, vbTextCompare) <> 0 _
                        AndAlso Not (parNode.RootNode.Tag = "LW" _
                          And Path.GetFileName(aFolder).ToUpper(Cl) = "BackupData_Melranex".ToUpper(Cl)) Then

                                aTreeNode = trvWF.AppendNode(New Object() {aFolder.Substring(aFolder.LastIndexOf("\") + 1)}, parNode.Id, -1, -1, 0)

                                aTreeNode.HasChildren = HasFolder(aFolder)
                                aTreeNode.Tag = parNode.Tag
                                aTreeNode("WFPATH") = aFolder
                                aTreeNode("WFSTATUS") = parNode("WFSTATUS")
                                aTreeNode("INCFOLDER") = True
                            End If
                        End If

                    End If

                Next
            Else
                Dim blnincludeSubFol As Boolean = parNode("INCFOLDER")
                ' When subfolders are excluded nothing is loaded, and the exit comes before
                ' BeginUnboundLoad, so the tree is not left in load mode.
                If blnincludeSubFol = False Then Exit Sub
                trvWF.BeginUnboundLoad()
                ' Selects folder rows (FFID starting with WD) whose FOLDERHEADER is the FFID of
                ' the row matching the node's first two column values; that name-and-path match
                ' must be unique, since the subquery is compared with "=".
                strSQL = String.Format("SELECT FFID, FOLDERHEADER, FFNAME, FFSIZE, CREATEDDATE, MODIFYDATE, ACCESSDATE," _
                                       & " PHYSICALPATH, THUMBNAIL " _
                                       & " FROM WATCHFILEFOLDERSTRUCTURE WHERE " _
                                       & " FFID LIKE 'WD%' AND (FOLDERHEADER = " _
                                       & " (SELECT FFID" _
                                       & " FROM WATCHFILEFOLDERSTRUCTURE AS WATCHFILEFOLDERSTRUCTURE_1 " _
                                       & " WHERE (FFNAME = '{0}') AND (PHYSICALPATH = '{1}'))) ORDER BY FFNAME", Replace(parNode(0), "'", "''"), Replace(parNode(1), "'", "''"))
                objds = objDB.cmdDataset(strSQL)

                For i As Integer = 0 To objds.Tables(0).Rows.Count - 1
                    aTreeNode = trvWF.AppendNode(New Object() {objds.Tables(0).Rows(i).Item("FFNAME")}, parNode.Id, -1, -1, 0)
                    ' Database nodes always show an expand button; expanding one with no child
                    ' rows simply adds nothing.
                    aTreeNode.HasChildren = True
                    aTreeNode.Tag = objds.Tables(0).Rows(i).Item("FFID")
                    aTreeNode("WFPATH") = objds.Tables(0).Rows(i).Item("PHYSICALPATH")
                    aTreeNode("WFSTATUS") = parNode("WFSTATUS")
                    ' INCFOLDER is carried down, so an excluded watch folder stops loading at
                    ' every deeper level too.
                    aTreeNode("INCFOLDER") = blnincludeSubFol
                Next

            End If
            trvWF.EndUnboundLoad()
            objds.Dispose()


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the folder has at least one subdirectory; on any error it logs and returns
    ''' the default False.
    ''' </summary>
    Public Function HasFolder(ByVal strfolder As String) As Boolean

        Try
            Dim arrDirs As String()
            arrDirs = Directory.GetDirectories(strfolder)
            If arrDirs.Length > 0 Then
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Private Sub trvFilingLoc_AfterCollapse(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvFilingLoc.AfterCollapse
        Try
            ' Best fit is limited to visible nodes, so after a collapse the first column narrows
            ' to the rows still shown.
            trvFilingLoc.BestFitVisibleOnly = True
            trvFilingLoc.Columns(0).BestFit()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    Private Sub trvFilingLoc_AfterExpand(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvFilingLoc.AfterExpand
        Try
            trvFilingLoc.BestFitVisibleOnly = True
            trvFilingLoc.Columns(0).BestFit()
            ' When the focused node's first column is "DV" and more than one root exists, focus
            ' moves to the second root.
            If trvFilingLoc.Nodes.Count > 1 Then
                If trvFilingLoc.FocusedNode(0) = "DV" Then
                    trvFilingLoc.FocusedNode = trvFilingLoc.Nodes(1)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Children are loaded only on the first expand, while the node has none yet. Root nodes are
    ''' filled by Filldrawer_WFLocation and deeper ones by FillFolder_WFLocation.
    ''' </summary>
    Private Sub trvFilingLoc_BeforeExpand(sender As Object, e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles trvFilingLoc.BeforeExpand
        Try
            If e.Node.FirstNode Is Nothing Then
                If e.Node.Level = 0 Then
                    Filldrawer_WFLocation(e.Node)
                Else
                    FillFolder_WFLocation(e.Node)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try

    End Sub

End Class
