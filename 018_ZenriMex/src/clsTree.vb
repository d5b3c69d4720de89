Imports System.IO
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's cabinet tree (trvExplorer). Its roots are the vault (tag DV) with the cabinets
''' the user may list (tag DR, PATH the cabinet's id) and their folders (tag the folder's id, PATH
''' the id path "FD..\FD.."); the workflow views (WORKFLOW: WFLOWATM, WFLOWPBM, WFLOWMW); the user's workspace (MW:
''' favourites, share and request links, sign requests, recent documents, checked-out documents,
''' calendar); and the shared spaces (SHAREDSPACE). A folder's children are read when it is first
''' opened (a placeholder child shows it can be); the columns are FOLDER, PATH, NOTES, SEID, OWNERID,
''' ICONID, WFINSTANCEID, PROFID.
''' </summary>
Public Class clsTree

    Private ReadOnly trv As TreeList
    Private Const Placeholder As String = "<...>"

    Public Sub New(ByVal tree As TreeList)
        trv = tree
    End Sub

    ''' <summary>Builds the tree's roots; the roots the user hides (htLeftPanelNode) are left out.</summary>
    Public Sub FillTree()
        trv.BeginUnboundLoad()
        Try
            trv.Nodes.Clear()
            If Shown("Documents") Then
                Dim nodDV As TreeListNode = AddNode(Nothing, My.Resources.clsTree_Documents, "DV", "DV", 0)
                FillChildren(nodDV)
                nodDV.Expanded = True
            End If
            If Shown("Workflow") AndAlso ShowWorkFlow Then
                Dim nodWF As TreeListNode = AddNode(Nothing, My.Resources.clsTree_Workflow, "WORKFLOW", "WORKFLOW", 37)
                AddNode(nodWF, My.Resources.clsTree_DVRootNodeWorkflow1, "WFLOWATM", "WFLOWATM", 37)
                AddNode(nodWF, My.Resources.clsTree_DVRootNodeWorkflow3, "WFLOWPBM", "WFLOWPBM", 37)
                If blnIsAdmin Then AddNode(nodWF, My.Resources.clsTree_DVRootNodeWorkflow4, "WFLOWMW", "WFLOWMW", 38)
            End If
            If Shown("My Workspace") Then
                Dim nodMW As TreeListNode = AddNode(Nothing, My.Resources.clsTree_MyWorkspace, "MW", "MW", 30)
                Dim nodFav As TreeListNode = AddNode(nodMW, My.Resources.frmNewTask_Favorites, "MWFLFD", "MWFLFD", 48)
                AddNode(nodFav, My.Resources.clsTree_FavoriteFiles, "MWFL", "MWFL", 49)
                AddNode(nodFav, My.Resources.clsTree_FavoriteFolders, "MWFD", "MWFD", 0)
                If ShowShareLink Then
                    AddNode(nodMW, My.Resources.clsTree_PublicShareLinks, "MWPSL", "MWPSL", 42)
                    AddNode(nodMW, My.Resources.clsTree_RequestLinks, "MWRL", "MWRL", 45)
                End If
                AddNode(nodMW, My.Resources.clsTree_SignRequests, "MWSR", "MWSR", 50)
                Dim nodRecent As TreeListNode = AddNode(nodMW, My.Resources.clsTree_DVRootNode4, "MWRA", "MWRA", 33)
                AddNode(nodRecent, My.Resources.clsTree_DVRootNode5, "MWRAC", "MWRAC", 33)
                AddNode(nodRecent, My.Resources.clsTree_DVRootNode7, "MWRAN", "MWRAN", 33)
                AddNode(nodRecent, My.Resources.clsTree_DVRootNode6, "MWRAA", "MWRAA", 33)
                AddNode(nodMW, My.Resources.clsTree_DVRootNode1, "MWCO", "MWCO", 34)
                AddNode(nodMW, My.Resources.txtCalendar, "Calendar", "Calendar", 41)
            End If
            If Shown("Shared Space") AndAlso ShowSharedSpace Then
                AddNode(Nothing, My.Resources.clsTree_SharedSpace, "SHAREDSPACE", "SHAREDSPACE", 46)
            End If
        Finally
            trv.EndUnboundLoad()
        End Try
    End Sub

    Private Function Shown(ByVal strRoot As String) As Boolean
        Return Not htLeftPanelNode.ContainsKey(strRoot) OrElse CBool(htLeftPanelNode(strRoot))
    End Function

    ''' <summary>Adds a node: its name, id path and tag, and its picture (an index of objMain.imglstmain).</summary>
    Private Function AddNode(ByVal parent As TreeListNode, ByVal strName As String, ByVal strPath As String, ByVal strTag As String, ByVal intImage As Integer,
                             Optional ByVal dr As DataRow = Nothing) As TreeListNode
        Dim values() As Object = {strName, strPath, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        If dr IsNot Nothing Then
            values(2) = dr("NOTES") : values(3) = dr("SEID") : values(4) = dr("OWNERID")
            values(5) = dr("ICONID") & "" : values(6) = dr("WFINSTANCEID") : values(7) = dr("PROFID")
        End If
        Dim node As TreeListNode = trv.AppendNode(values, parent, strTag)
        node.Tag = strTag
        node.StateImageIndex = intImage
        Return node
    End Function

    ''' <summary>Reads a folder's (or the vault's) children the first time it is opened.</summary>
    Public Sub FillChildrenOnce(ByVal node As TreeListNode)
        If node Is Nothing Then Exit Sub
        If node.Nodes.Count = 1 AndAlso CStr(node.Nodes(0).Tag) = Placeholder Then FillChildren(node)
    End Sub

    ''' <summary>
    ''' Reads the children of the vault (its cabinets) or of a cabinet or folder (its subfolders)
    ''' again: those the user may list (FILLFOLDERFILES and its rights rows), each with a placeholder
    ''' child when it has subfolders of its own.
    ''' </summary>
    Public Sub FillChildren(ByVal node As TreeListNode)
        Dim strTag As String = CStr(node.Tag)
        If strTag <> "DV" AndAlso strTag <> "DR" AndAlso Not strTag.StartsWith("FD") Then Exit Sub
        Dim strPath As String = CStr(node("PATH"))
        Dim ds As DataSet = objDB.storeProcedureDataset("FILLFOLDERFILES", New ArrayList From {"INTID", "FID", "UID", "VIEW", "STARTNO", "ENDNO"},
                                                        New ArrayList From {3, strPath, strUserId, False, DBNull.Value, DBNull.Value})
        Dim drsSecurity() As DataRow = Nothing
        trv.BeginUnboundLoad()
        Try
            node.Nodes.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim strId As String = CStr(dr("FFID")).Trim
                If Not strId.StartsWith("FD") Then Continue For
                If CStr(dr("OWNERID") & "").Trim <> strUserId AndAlso Not IsDBNull(dr("SEID")) Then
                    If ds.Tables.Count > 1 Then drsSecurity = ds.Tables(1).Select("SECURITYID='" & CStr(dr("SEID")).Replace("'", "''") & "'")
                    If Not FileFolderRight(CStr(dr("SEID")), CStr(dr("OWNERID") & "").Trim, RIGHT.LIST, strId, drsSecurity) Then Continue For
                End If
                Dim intImage As Integer = If(IsDBNull(dr("ICONID")), 0, GetIconIDX("AUM" & CStr(dr("ICONID"))))
                Dim child As TreeListNode
                If strTag = "DV" Then
                    child = AddNode(node, CStr(dr("FNAME") & ""), strId, "DR", intImage, dr)
                Else
                    Dim strChildPath As String = strPath & "\" & strId
                    child = AddNode(node, CStr(dr("FNAME") & ""), strChildPath, strId, intImage, dr)
                End If
                If HasSubfolders(strId) Then AddNode(child, "", Placeholder, Placeholder, -1)
            Next
        Finally
            trv.EndUnboundLoad()
        End Try
    End Sub

    Private Function HasSubfolders(ByVal strFolderId As String) As Boolean
        Return CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER=@P0 AND FOLDERDELETEFLAG='N'", New ArrayList From {"@P0"}, New ArrayList From {strFolderId})) > 0
    End Function
End Class
