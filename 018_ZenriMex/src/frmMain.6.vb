' Decides, while something is dragged over the explorer tree, which drop effect the cursor shows;
' a refused drop gets DragDropEffects.None. The DragOver/DragEnter handler first resets the tree
' focus to MainModule.preNode and hit-tests the cursor. It rejects targets under certain root
' tags, then branches on what the data carries: a dragged TreeListNode, shell file paths, a
' virtual-file descriptor with contents, or, failing all of those, rows from the active grid view.
' Each branch refuses some source or target tags and hands the rest to a helper that picks the
' effect. DropNodeEffectGrid is that helper for grid rows, choosing Copy or Move from the Ctrl key
' and the leading two characters of the source and target paths.
Imports System.IO
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Base
Imports DVCommon

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Handles both DragEnter and DragOver, so the same rules run when the cursor first enters the
    ''' tree and again on every move; each outcome is written to e.Effect rather than returned.
    ''' </summary>
    Private Sub trvExplorer_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles trvExplorer.DragOver, trvExplorer.DragEnter
        Try
            ' Data carrying MelranexFormatVersion is refused before any hit test, whatever lies
            ' under the cursor.
            If e.Data.GetDataPresent("MelranexFormatVersion") Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            ' Runs before the hit test on every event, so the focused node is MainModule.preNode
            ' whenever the grid branch below reads trvExplorer.FocusedNode as the drag source.
            trvExplorer.SetFocusedNode(MainModule.preNode)
            Dim ht As TreeListHitInfo
            ' e.X and e.Y are screen coordinates; they must be converted to tree client
            ' coordinates before CalcHitInfo, or the hit test would land on the wrong node.
            ht = trvExplorer.CalcHitInfo(trvExplorer.PointToClient(New System.Drawing.Point(e.X, e.Y)))
            Dim targetNode As TreeListNode
            ' ht.Node is Nothing when the cursor is not over a node, which leads to the refusal at
            ' the end of this If.
            targetNode = ht.Node
            If Not targetNode Is Nothing Then
                ' Target rules come first and apply to every kind of dragged data: a node anywhere
                ' under a root tagged MW, SHAREDSPACE or WORKFLOW never accepts a drop.
                If targetNode.RootNode.Tag = "MW" Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                If targetNode.RootNode.Tag = "SHAREDSPACE" Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                If targetNode.RootNode.Tag = "WORKFLOW" Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                ' The target is refused when its PATH merely begins with FD99999998, while the
                ' dragged-node check further down refuses only an exact match of that value.
                If targetNode("PATH").ToString.StartsWith("FD99999998") Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                Dim dragNode As TreeListNode
                ' Branch for a node dragged within the tree, where the data object carries the
                ' TreeListNode itself.
                If e.Data.GetDataPresent(GetType(TreeListNode)) Then
                    dragNode = e.Data.GetData(GetType(TreeListNode))
                    'if the dropNode is the dragNode , then do not allow drop
                    If dragNode.Id = targetNode.Id Then
                        e.Effect = DragDropEffects.None
                    ElseIf dragNode.RootNode.Tag = "MW" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.RootNode.Tag = "WORKFLOW" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.RootNode.Tag = "SHAREDSPACE" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode("PATH") = "FD99999998" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf UCase(dragNode.Tag) = "MWN" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    Else
                        ' Only the first two characters of the source tag, upper-cased, choose the
                        ' case, so a tag such as "mcx" is handled as "MC".
                        Select Case UCase(Mid(dragNode.Tag, 1, 2))
                            Case "LC" 'Private Cabinet
                                e.Effect = DragDropEffects.None
                            Case "DV"
                                e.Effect = DragDropEffects.None
                            Case "DR"
                                e.Effect = DragDropEffects.None
                            Case "MWN"
                                e.Effect = DragDropEffects.None
                            Case "WF"
                                e.Effect = DragDropEffects.None
                            Case "MN"
                                ' For MN sources the depth decides: the node one level under its
                                ' root is never draggable, and one level deeper the folders named
                                ' Computers Near Me and Entire Network are fixed too; any other MN
                                ' node defers to DropTreelistNodeEffect.
                                If dragNode.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                ElseIf dragNode.Level = 2 Then
                                    If dragNode("FOLDER") = "Computers Near Me" Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    ElseIf dragNode("FOLDER") = "Entire Network" Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    Else
                                        DropTreelistNodeEffect(dragNode, targetNode, e)
                                        Exit Sub
                                    End If
                                ElseIf dragNode.Level = 3 Then
                                    'Do not allow the use to drop any folder on the Computers Nead Me folder
                                    If dragNode.ParentNode("FOLDER") = "Computers Near Me" Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    Else
                                        DropTreelistNodeEffect(dragNode, targetNode, e)
                                        Exit Sub
                                    End If
                                Else
                                    ' Below depth 3 an MN source is refused only when its direct
                                    ' parent is tagged MWN.
                                    If dragNode.ParentNode.Tag = "MWN" Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    Else
                                        DropTreelistNodeEffect(dragNode, targetNode, e)
                                        Exit Sub
                                    End If
                                End If
                            Case "DT" 'Secure Drawer
                                ' For DT and MD sources only the node one level under the root is
                                ' fixed; deeper nodes go to DropTreelistNodeEffect with the hit
                                ' target.
                                If dragNode.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(dragNode, targetNode, e)
                                    Exit Sub
                                End If
                            Case "MD" 'Secure Drawer
                                If dragNode.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(dragNode, targetNode, e)
                                    Exit Sub
                                End If
                            Case "MC" 'Secure Cabinet
                                ' MC sources are fixed at depths 1 and 2, so only nodes from depth
                                ' 3 down can be dragged.
                                If dragNode.Level = 1 OrElse dragNode.Level = 2 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropTreelistNodeEffect(dragNode, targetNode, e)
                                    Exit Sub
                                End If
                            ' Any source tag not matched above, whatever its first two characters,
                            ' is left entirely to DropTreelistNodeEffect.
                            Case Else
                                DropTreelistNodeEffect(dragNode, targetNode, e)
                                Exit Sub
                        End Select
                    End If
                ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso Not e.Data.GetDataPresent("MelranexFormat") Then
                    ' Here the target's tag alone decides; only its first two characters,
                    ' upper-cased, are compared, so every tag beginning with MW lands in the MW
                    ' case and is refused.
                    Select Case UCase(Mid(targetNode.Tag.ToString, 1, 2))
                        Case "DV"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "LC"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "MWN"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "WF"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "MW"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "MWRA"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "MWCO"
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Case "MWF"
                            e.Effect = DragDropEffects.None
                        ' An MC target refuses files only one level under its root; deeper MC
                        ' nodes, DT, MD and unlisted tags go to FileDropEffect, while MN targets
                        ' go to NetworkNodeEffect.
                        Case "MC"
                            If targetNode.Level = 1 Then
                                e.Effect = DragDropEffects.None
                            Else
                                FileDropEffect(targetNode, e)
                            End If
                            Exit Sub
                        Case "DT"
                            FileDropEffect(targetNode, e)
                            Exit Sub
                        Case "MD"
                            FileDropEffect(targetNode, e)
                            Exit Sub
                        Case "MN"
                            NetworkNodeEffect(targetNode, e)
                        Case Else
                            FileDropEffect(targetNode, e)
                            Exit Sub
                    End Select

                ElseIf e.Data.GetDataPresent("FileGroupDescriptorW") AndAlso e.Data.GetDataPresent("FileContents") Then
                    ' The True argument lets the data object convert to the requested format; the
                    ' result is used as a Stream and may be Nothing.
                    Dim contents As Stream = e.Data.GetData("FileContents", True)
                    If Not contents Is Nothing Then
                        ' Only a single virtual file is accepted: a descriptor listing no files,
                        ' or two or more, sets None whatever the target.
                        If GetFileCountFromDescriptorW(e.Data) = 1 Then
                            ' Same target rules as the FileDrop branch above.
                            Select Case UCase(Mid(targetNode.Tag.ToString, 1, 2))
                                Case "DV"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "LC"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "MWN"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "WF"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "MW"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "MWRA"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "MWCO"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "MWF"
                                    e.Effect = DragDropEffects.None
                                    Exit Sub
                                Case "MC"
                                    If targetNode.Level = 1 Then
                                        e.Effect = DragDropEffects.None
                                    Else
                                        FileDropEffect(targetNode, e)
                                    End If
                                    Exit Sub
                                Case "DT"
                                    FileDropEffect(targetNode, e)
                                    Exit Sub
                                Case "MD"
                                    FileDropEffect(targetNode, e)
                                    Exit Sub
                                Case "MN"
                                    NetworkNodeEffect(targetNode, e)
                                Case Else
                                    FileDropEffect(targetNode, e)
                            End Select
                        Else
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                    Else
                        ' When no contents stream is obtained, the file count is not checked and
                        ' the target rules alone decide.
                        Select Case UCase(Mid(targetNode.Tag.ToString, 1, 2))
                            Case "DV"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "LC"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "MWN"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "WF"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "MW"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "MWRA"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "MWCO"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "MWF"
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Case "MC"
                                If targetNode.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    FileDropEffect(targetNode, e)
                                End If
                                Exit Sub
                            Case "DT"
                                FileDropEffect(targetNode, e)
                                Exit Sub
                            Case "MD"
                                FileDropEffect(targetNode, e)
                                Exit Sub
                            Case "MN"
                                NetworkNodeEffect(targetNode, e)
                            Case Else
                                FileDropEffect(targetNode, e)
                        End Select
                    End If

                Else
                    ' Fallback for any other data, such as rows dragged from the grid: the source
                    ' is taken to be the focused tree node, which this handler set to
                    ' MainModule.preNode above.
                    dragNode = trvExplorer.FocusedNode
                    ' we may also drop listview items in the treeview
                    'and create virtual file for documents
                    If dragNode.Tag = "DV" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.Tag = "LC" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.RootNode.Tag = "MW" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.Tag = "MC" AndAlso dragNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.Tag = "MWN" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode.Tag = "MN" AndAlso dragNode.Level = 2 AndAlso dragNode("FOLDER") = "Computers Near Me" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dragNode("PATH") = "FD99999998" Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    ' And evaluates both sides; the drop goes on unless exactly one row is
                    ' selected and the focused row's PATH is DBNull, so a single row with no path
                    ' is refused.
                    If Not (gvActiveView.SelectedRowsCount = 1 And gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PATH")) Is DBNull.Value) Then
                        Dim dragNodePath As String
                        Dim dragNodeName As String
                        ' Only the focused row's PATH is read even when several rows are selected,
                        ' and GetFileName keeps its last segment, e.g. "X:\a\Entire Network" gives
                        ' "Entire Network".
                        dragNodePath = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PATH"))
                        dragNodeName = System.IO.Path.GetFileName(dragNodePath)
                        ' These name checks use the focused tree node's depth, not the row's: at
                        ' depth 1 rows named Computers Near Me or Entire Network are refused, at
                        ' depth 2 a row named Microsoft Windows Network.
                        If dragNode.Level = 1 Then
                            If dragNodeName = "Computers Near Me" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                            If dragNodeName = "Entire Network" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                        End If
                        If dragNode.Level = 2 Then
                            If dragNodeName = "Microsoft Windows Network" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                        End If
                        ' The full tag is compared here, so a target tagged "dt" or "DTX" goes to
                        ' Case Else; every target not refused reaches DropNodeEffectGrid with the
                        ' focused row's path.
                        Select Case targetNode.Tag
                            Case "DV"
                                e.Effect = DragDropEffects.None

                            Case "LC"
                                e.Effect = DragDropEffects.None

                            Case "MWN"
                                e.Effect = DragDropEffects.None
                            Case "DT"
                                DropNodeEffectGrid(dragNodePath, targetNode, e)
                            Case "MD"
                                DropNodeEffectGrid(dragNodePath, targetNode, e)

                            Case "MC"
                                If targetNode.Level = 1 Then
                                    e.Effect = DragDropEffects.None
                                Else
                                    DropNodeEffectGrid(dragNodePath, targetNode, e)
                                End If
                            Case "MN"
                                DropNodeEffectGrid(dragNodePath, targetNode, e)
                            Case Else
                                DropNodeEffectGrid(dragNodePath, targetNode, e)
                        End Select
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            ' Any exception in the rules is logged; the full text is also shown in a message box
            ' only when show_error is True, and e.Effect keeps whatever value it held when the
            ' exception occurred.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Picks the effect for a grid row whose path is strPath dropped on dropNode, from the target's
    ''' tag and depth, the Ctrl key and a path-prefix comparison.
    ''' </summary>
    Private Sub DropNodeEffectGrid(ByVal strPath As String, ByVal dropNode As TreeListNode, ByRef e As System.Windows.Forms.DragEventArgs)
        Try
            Select Case dropNode.Tag
                Case "LC"
                    e.Effect = DragDropEffects.None
                Case "MWN"
                    e.Effect = DragDropEffects.None
                Case "DV"
                    e.Effect = DragDropEffects.None
                Case "DT" 'Secure Drawer
                    ' KeyState 9 is the left mouse button (1) plus Ctrl (8) and nothing else;
                    ' holding Shift as well gives 13, which does not match and falls through to
                    ' the path test.
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    ElseIf Not strPath.StartsWith(Mid(dropNode("PATH"), 1, 2)) Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                    Exit Sub

                Case "MD" 'Secure Drawer
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    ElseIf Not strPath.StartsWith(Mid(dropNode("PATH"), 1, 2)) Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                    Exit Sub
                Case "MC" 'Secure Cabinet
                    ' An MC target one level under its root is refused before the Ctrl test, so
                    ' holding Ctrl can't force a copy there.
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                    ElseIf e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    ElseIf Not strPath.StartsWith(Mid(dropNode("PATH"), 1, 2)) Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                    Exit Sub
                Case "MN"
                    ' MN targets refuse at depth 1 and at the two named depth-2 folders; other
                    ' depth-2 folders follow the same Ctrl and prefix rules as DT and MD.
                    If dropNode.Level = 1 Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    ElseIf dropNode.Level = 2 Then
                        If dropNode("FOLDER") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf dropNode("FOLDER") = "Entire Network" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        ElseIf e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                            Exit Sub
                        ElseIf Not strPath.StartsWith(Mid(dropNode("PATH"), 1, 2)) Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    ElseIf dropNode.Level = 3 Then
                        'Do not allow the use to drop any folder on the Computers Nead Me folder
                        If dropNode.ParentNode("FOLDER") = "Computers Near Me" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            ' From depth 3 down an MN drop is always Copy unless the parent rule
                            ' refuses it; neither Ctrl nor the path prefix is consulted.
                            e.Effect = DragDropEffects.Copy
                        End If
                    Else
                        ' Below depth 3 only a parent tagged MWN refuses the drop.
                        If dropNode.ParentNode.Tag = "MWN" Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            e.Effect = DragDropEffects.Copy
                        End If
                    End If
                ' Other target tags: Ctrl gives Copy, as does a drag whose focused tree node sits
                ' under an LC root onto a node under a DV root; anything else is Move, with no
                ' path comparison.
                Case Else
                    If e.KeyState = 9 Then
                        e.Effect = DragDropEffects.Copy
                    ElseIf trvExplorer.FocusedNode.RootNode.Tag = "LC" AndAlso dropNode.RootNode.Tag = "DV" Then
                        e.Effect = DragDropEffects.Copy
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
            End Select
        Catch ex As Exception
            ' Same handling as the DragOver handler: log always, show a message box only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
