' Makes a DevExpress TreeList use a custom view info that edits each row's indent items.
' CalcRowIndentItems runs the base calculation, then zeroes chosen indent codes based on where the
' node sits in the tree.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.ViewInfo
Imports System

Public Class MyTreeList
    Inherits TreeList

    Protected Overrides Function CreateViewInfo() As DevExpress.XtraTreeList.ViewInfo.TreeListViewInfo
        ' Every view info this control builds is the subclass below, so the indent edits apply to
        ' all rows.
        Return New MyTreeListViewInfo(Me)
    End Function

End Class

Public Class MyTreeListViewInfo
    Inherits TreeListViewInfo

    Private actualRowHeight As Integer

    Public Sub New(ByVal treeList As TreeList)
        MyBase.New(treeList)
    End Sub

    Protected Overrides Sub CalcRowIndentItems(ByVal ri As DevExpress.XtraTreeList.ViewInfo.RowInfo)
        ' The first visible row skips even the base indent calculation.
        If ri.VisibleIndex = 0 Then Return
        MyBase.CalcRowIndentItems(ri)

        If ri.Node.ParentNode Is Nothing Then
            ' Index 1 is the second top-level node.
            If ri.Node.TreeList.Nodes.IndexOf(ri.Node) = 1 Then
                RemoveElement(ri.IndentInfo.IndentItems, 6)
                RemoveElement(ri.IndentInfo.IndentItems, 7)
            End If
        Else
            If Me.TreeList.GetVisibleIndexByNode(ri.Node.ParentNode) = 0 Then RemoveElement(ri.IndentInfo.IndentItems, 1)
        End If
    End Sub

    ''' <summary>
    ''' Matches become 0 rather than being removed, so the list keeps its length.
    ''' </summary>
    Private Shared Sub RemoveElement(ByVal indentItems As ArrayList, ByVal element As Integer)
        For i As Integer = indentItems.Count - 1 To 0 Step -1
            If Convert.ToInt32(indentItems(i)) = element Then indentItems(i) = 0
        Next
    End Sub

    Protected Overrides Sub CalcRowInfo(ByVal ri As DevExpress.XtraTreeList.ViewInfo.RowInfo, ByVal viewInfoList As System.Collections.ArrayList)
        MyBase.CalcRowInfo(ri, viewInfoList)
        ' Holds the height of the row just laid out; each call overwrites it.
        actualRowHeight = CType(ri, DevExpress.Utils.Drawing.GraphicsInfoArgs).Bounds.Height
    End Sub
End Class
