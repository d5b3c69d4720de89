Imports System.IO
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The grid's fill by the kind of tree node, its table's columns, the drag effects over it, and
''' the small pieces the other parts of clsGrid call.
''' </summary>
Partial Public Class clsGrid

    Delegate Sub Display()

    ''' <summary>While the grid's filter is being cleared, the clear it sets off does nothing.</summary>
    Private LockClearFilter As Boolean = False

    ''' <summary>
    ''' Fills the grid for a tree node: the vault, a cabinet or a folder with its contents; the
    ''' workspace's lists of documents (checked out 10, recently accessed 11, new 12, added 13);
    ''' the workspace, recent documents and workflow overviews; then lays out the list's columns.
    ''' </summary>
    Public Sub FillGrid(ByVal node As TreeListNode)
        Select Case CStr(node.Tag)
            Case "MW" : FillMyWorkSpace()
            Case "MWRA" : FillRecentDocument()
            Case "WORKFLOW" : FillWorkflowNodes()
            Case "MWCO" : FillFoldersFiles(node, 10)
            Case "MWRAC" : FillFoldersFiles(node, 11)
            Case "MWRAN" : FillFoldersFiles(node, 12)
            Case "MWRAA" : FillFoldersFiles(node, 13)
            Case Else : FillFoldersFiles(node)
        End Select
        ' The list's columns as the search's list gets them: the inner ones hidden (with the
        ' workspace's and the row number this table adds), the folder's
        ' chosen columns (or the default set) shown in order, dates in the user's format.
        Dim strRoot As String = CStr(node.RootNode.Tag)
        If blnthumbnail OrElse strRoot = "WORKFLOW" OrElse gvExplorer Is Nothing OrElse gvExplorer.Columns("ICON") Is Nothing Then Exit Sub
        hideGridColumns(If(strRoot = "MW" OrElse strRoot = "SHAREDSPACE", strRoot, "DV"))
        setGridColumns(Path.GetFileName(CStr(node("PATH"))))
        DateFormatColumn()
    End Sub

    ''' <summary>
    ''' The grid's empty table: the columns every fill of the grid gives values to, and those the
    ''' grid's layout names (records series, shared space) that only some fills do.
    ''' </summary>
    Public Function GridTable() As DataTable
        Dim dt As New DataTable
        For Each strCol As String In New String() {"NAME", "DESCRIPTION", "DISPLAY SIZE", "ID", "PATH", "TAG", "CHECK OUT", "OUT BY", "OWNER", "OWNERID", "SEID",
                                                   "EXTENSION", "VERSION", "VERSIONNOTES", "NOTES", "LOCATION", "LINKTO", "TOKENID", "SECTIONID", "SECTIONNAME",
                                                   "FOLDERHEADERID", "FLAGNAME", "PROFID", "DOCUMENTID", "PAGECOUNT", "MW", "FOLDER",
                                                   "TYPE", "URIGHTS", "SERIESID", "SERIESNAME", "SHAREDSPACEID", "SHAREDWITH", "SHAREDBY", "ACCESSRIGHTS", "ACCESSRIGHTSENUM"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        For Each strCol As String In New String() {"CREATED DATE", "MODIFIED DATE", "ACCESSED DATE", "EXPIRYDATE"}
            dt.Columns.Add(strCol, GetType(Date))
        Next
        dt.Columns.Add("SIZE", GetType(Double))
        For Each strCol As String In New String() {"ICON", "FLAGICON", "DOCTYPE"}
            dt.Columns.Add(strCol, GetType(Integer))
        Next
        For Each strCol As String In New String() {"THUMBNAIL", "PREV", "NEXT", "PAGENO", "OCR_FLAG", "WFINSTANCEID", "DIGISIGN", "ROWNO"}
            dt.Columns.Add(strCol, GetType(Object))
        Next
        dt.Columns("NAME").Caption = My.Resources.clsGrid_Cap_FName
        dt.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
        dt.Columns("DISPLAY SIZE").Caption = My.Resources.clsGrid_Cap_DisplaySize
        dt.Columns("CREATED DATE").Caption = My.Resources.clsGrid_Cap_CreatedDt
        dt.Columns("MODIFIED DATE").Caption = My.Resources.clsGrid_Cap_ModifiedDt
        dt.Columns("ACCESSED DATE").Caption = My.Resources.clsGrid_Cap_AccessedDt
        dt.Columns("VERSION").Caption = My.Resources.clsGrid_Cap_Version
        dt.Columns("OUT BY").Caption = My.Resources.clsGrid_Cap_OutBy
        dt.Columns("OWNER").Caption = My.Resources.clsGrid_Cap_Owner
        dt.Columns("LOCATION").Caption = My.Resources.clsGrid_Cap_Location
        dt.Columns("PAGECOUNT").Caption = My.Resources.clsGrid_Cap_PageCount
        dt.Columns("DOCUMENTID").Caption = My.Resources.clsGrid_Cap_DocID
        Return dt
    End Function

    ''' <summary>
    ''' The end of the list's layout, in the tree's fill and the search's (FillSearch) alike: the
    ''' inner columns this table adds (MW, FOLDER, ROWNO) stay hidden; the date columns show the
    ''' date and time in the user's format.
    ''' </summary>
    Private Sub DateFormatColumn()
        For Each strCol As String In New String() {"MW", "FOLDER", "ROWNO"}
            If gvExplorer.Columns(strCol) IsNot Nothing Then gvExplorer.Columns(strCol).Visible = False
        Next
        For Each strCol As String In New String() {"CREATED DATE", "MODIFIED DATE", "ACCESSED DATE"}
            If gvExplorer.Columns(strCol) Is Nothing Then Continue For
            gvExplorer.Columns(strCol).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gvExplorer.Columns(strCol).DisplayFormat.FormatString = "g"
        Next
    End Sub

    ''' <summary>The thumbnail of a record (a document of type 1): the records picture of the icon list at that index.</summary>
    Private Function GetRetensionDocType2Image(ByVal intIndex As Integer) As Image
        If intIndex < objMain.imglstmain.Images.Count Then Return objMain.imglstmain.Images(intIndex)
        Return getLargeIcon("")
    End Function

    ''' <summary>
    ''' What a tree node dragged over the grid may do. The target is the folder row under the
    ''' cursor, or else the folder shown; a folder may not go into itself or under itself; the user
    ''' needs the right to make folders there. Ctrl copies, else it moves.
    ''' </summary>
    Private Sub TreetoGridEffect(ByVal nodDrag As TreeListNode, ByVal view As ColumnView, ByVal intRow As Integer, ByVal nodDrop As TreeListNode, ByVal e As DragEventArgs)
        Dim strTarget As String = DropTarget(view, intRow, nodDrop)
        Dim strDragPath As String = CStr(nodDrag("PATH"))
        If strTarget = "" OrElse strTarget = strDragPath OrElse strTarget.StartsWith(strDragPath & "\") OrElse Path.GetDirectoryName(strDragPath) = strTarget Then
            e.Effect = DragDropEffects.None
        ElseIf Not FileFolderRight(Path.GetFileName(strTarget), RIGHT.NEWFOLDER) Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = If((e.KeyState And 8) = 8, DragDropEffects.Copy, DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>What files dragged in from outside may do over the grid: copied in where the user may add files.</summary>
    Private Sub OutsidetoGridEffect(ByVal view As ColumnView, ByVal intRow As Integer, ByVal nodDrop As TreeListNode, ByVal e As DragEventArgs)
        Dim strTarget As String = DropTarget(view, intRow, nodDrop)
        If strTarget = "" OrElse strTarget = "DV" OrElse Not FileFolderRight(Path.GetFileName(strTarget), RIGHT.NEWFILE) Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>The id path of the folder a drop goes to: the folder row under the cursor, or the folder shown.</summary>
    Private Function DropTarget(ByVal view As ColumnView, ByVal intRow As Integer, ByVal nodDrop As TreeListNode) As String
        If intRow >= 0 AndAlso CStr(view.GetRowCellValue(intRow, "TAG")) = "b" Then Return CStr(view.GetRowCellValue(intRow, "PATH"))
        If nodDrop Is Nothing Then Return ""
        Return CStr(nodDrop("PATH"))
    End Function
End Class
