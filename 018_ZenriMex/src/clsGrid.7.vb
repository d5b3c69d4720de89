' Decides which drop effect the explorer grid shows while something is dragged over it, in either
' the table view or the thumbnail layout view, as chosen by blnthumbnail. The handler hit-tests
' the cursor in the active view and then tests the drag data in a fixed order: tree-node drags,
' file drops from outside, virtual-file drags, and finally a drag of the grid's own rows. Tree and
' outside drags go to TreetoGridEffect and OutsidetoGridEffect, which receive the view, the row
' handle under the cursor, the focused explorer tree node and the event args. Row drags inside the
' grid are judged here from the focused tree node's tag and level and from the PATH, TAG and
' EXTENSION cells of the dragged and target rows.
Imports System.IO
Imports DVCommon
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo

Partial Public Class clsGrid
    Implements IDisposable

    ''' <summary>
    ''' Handles both DragEnter and DragOver, so the effect is recomputed on every mouse move. Some
    ''' paths exit without assigning e.Effect; in those cases the value set on the previous event
    ''' stays in place.
    ''' </summary>
    Public Sub gdExplorer_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles gdExplorer.DragEnter, gdExplorer.DragOver
        Try
            ' Only one of these two hit infos is filled, depending on blnthumbnail, and each later
            ' test pairs a hit info with the matching flag value.
            Dim ghinfo As GridHitInfo
            Dim lhinfo As LayoutViewHitInfo
            ' Data carrying "MelranexFormatVersion" is refused before any hit test or row lookup.
            If e.Data.GetDataPresent("MelranexFormatVersion") Then
                e.Effect = DragDropEffects.None
                Return
            End If
            ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
            ' before hit testing.
            If blnthumbnail Then
                lhinfo = lvexplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            Else
                ghinfo = gvExplorer.CalcHitInfo(gdExplorer.PointToClient(New Point(e.X, e.Y)))
            End If
            ' The DataSource is read from gvExplorer even in thumbnail mode. If its table has no
            ' ID column, every kind of drop is refused.
            If Not CType(gvExplorer.DataSource, DataView).Table.Columns.Contains("ID") Then
                e.Effect = DragDropEffects.None
            ElseIf blnthumbnail = False AndAlso gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("PATH")) Is DBNull.Value Then
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.None
                End If
            ElseIf blnthumbnail = False AndAlso ghinfo.RowHandle >= 0 AndAlso gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("PATH")).ToString.StartsWith("FD99999998") Then
                e.Effect = DragDropEffects.None
            ElseIf blnthumbnail AndAlso lvexplorer.GetRowCellValue(lhinfo.RowHandle, lvexplorer.Columns("PATH")) Is DBNull.Value Then
                e.Effect = DragDropEffects.None
            ElseIf blnthumbnail AndAlso lhinfo.RowHandle >= 0 AndAlso lvexplorer.GetRowCellValue(lhinfo.RowHandle, lvexplorer.Columns("PATH")).ToString.StartsWith("FD99999998") Then
                e.Effect = DragDropEffects.None

            ElseIf e.Data.GetDataPresent(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)) Then
                Dim nodDrag As DevExpress.XtraTreeList.Nodes.TreeListNode = CType(e.Data.GetData(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)), DevExpress.XtraTreeList.Nodes.TreeListNode)

                If Not nodDrag Is Nothing AndAlso (nodDrag.RootNode.Tag = "MW" Or nodDrag.RootNode.Tag = "WORKFLOW") Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                Dim nodDrop As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FocusedNode

                If nodDrag("PATH") = nodDrop("PATH") Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                ' Mid(...,1,2) keeps at most two characters. Among the first Case's labels, only
                ' two-letter ones such as "LC" or "MW" can therefore match. For example, a tag of
                ' "MWCO" is cut to "MW" and refused through that label.
                Select Case UCase(Mid(nodDrag.Tag, 1, 2))
                    Case "LC", "DV", "MWN", "DR", "MW", "MWCO", "MWF", "MWRA", "MWFLFD", "MWFL", "MWFD" : e.Effect = DragDropEffects.None
                    ' For "MN" nodes, level 1 is refused. Level 2 is refused when its FOLDER is
                    ' the ComputerNearMe or EntireNetwork resource. Level 3 is refused when its
                    ' parent's FOLDER is ComputerNearMe. Deeper levels are refused when the parent
                    ' is tagged "MWN". Everything else is delegated.
                    Case "MN"
                        If nodDrag.Level = 1 Then
                            e.Effect = DragDropEffects.None
                        ElseIf nodDrag.Level = 2 Then
                            If nodDrag("FOLDER") = My.Resources.Windows_ComputerNearMe OrElse nodDrag("FOLDER") = My.Resources.Windows_EntireNetwork Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                            If blnthumbnail = True Then
                                TreetoGridEffect(nodDrag, lvexplorer, lhinfo.RowHandle, nodDrop, e)
                            Else
                                TreetoGridEffect(nodDrag, gvExplorer, ghinfo.RowHandle, nodDrop, e)
                            End If
                        ElseIf nodDrag.Level = 3 Then
                            If nodDrag.ParentNode("FOLDER") = My.Resources.Windows_ComputerNearMe Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                            If blnthumbnail = True Then
                                TreetoGridEffect(nodDrag, lvexplorer, lhinfo.RowHandle, nodDrop, e)
                            Else
                                TreetoGridEffect(nodDrag, gvExplorer, ghinfo.RowHandle, nodDrop, e)
                            End If
                        Else
                            If nodDrag.ParentNode.Tag = "MWN" Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            Else
                                If blnthumbnail = True Then
                                    TreetoGridEffect(nodDrag, lvexplorer, lhinfo.RowHandle, nodDrop, e)
                                Else
                                    TreetoGridEffect(nodDrag, gvExplorer, ghinfo.RowHandle, nodDrop, e)
                                End If
                            End If
                        End If
                    ' "DT" and "MD" nodes are refused only at level 1. Deeper nodes are delegated.
                    Case "DT", "MD"
                        If nodDrag.Level = 1 Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            If blnthumbnail = True Then
                                TreetoGridEffect(nodDrag, lvexplorer, lhinfo.RowHandle, nodDrop, e)
                            Else
                                TreetoGridEffect(nodDrag, gvExplorer, ghinfo.RowHandle, nodDrop, e)
                            End If
                        End If
                    ' "MC" nodes are refused at levels 1 and 2 and delegated from level 3 on.
                    Case "MC"
                        If nodDrag.Level = 1 OrElse nodDrag.Level = 2 Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else
                            If blnthumbnail = True Then
                                TreetoGridEffect(nodDrag, lvexplorer, lhinfo.RowHandle, nodDrop, e)
                            Else
                                TreetoGridEffect(nodDrag, gvExplorer, ghinfo.RowHandle, nodDrop, e)
                            End If
                        End If
                    ' Any other tag prefix is delegated without further checks.
                    Case Else
                        If blnthumbnail = True Then
                            TreetoGridEffect(nodDrag, lvexplorer, lhinfo.RowHandle, nodDrop, e)
                        Else
                            TreetoGridEffect(nodDrag, gvExplorer, ghinfo.RowHandle, nodDrop, e)
                        End If

                End Select
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) AndAlso Not e.Data.GetDataPresent("MelranexFormat") Then
                Dim nodDrop As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FocusedNode

                If blnthumbnail Then
                    OutsidetoGridEffect(lvexplorer, lhinfo.RowHandle, nodDrop, e)
                Else
                    OutsidetoGridEffect(gvExplorer, ghinfo.RowHandle, nodDrop, e)
                End If

            ElseIf e.Data.GetDataPresent("FileGroupDescriptorW") AndAlso e.Data.GetDataPresent("FileContents") Then
                Dim nodDrop As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FocusedNode
                Dim gc As System.IO.Stream = DirectCast(e.Data.GetData("FileContents", True), System.IO.Stream)
                If gc IsNot Nothing Then

                    Dim fileCount As Integer = GetFileCountFromDescriptorW(e.Data)
                    If fileCount <> 1 Then
                        e.Effect = DragDropEffects.None
                    Else
                        If blnthumbnail Then
                            OutsidetoGridEffect(lvexplorer, lhinfo.RowHandle, nodDrop, e)
                        Else
                            OutsidetoGridEffect(gvExplorer, ghinfo.RowHandle, nodDrop, e)
                        End If
                        Exit Sub
                    End If
                Else

                    If blnthumbnail Then
                        OutsidetoGridEffect(lvexplorer, lhinfo.RowHandle, nodDrop, e)
                    Else
                        OutsidetoGridEffect(gvExplorer, ghinfo.RowHandle, nodDrop, e)
                    End If
                End If
            Else
                If blnthumbnail Then
                    lvexplorer.SelectRow(lvexplorer.FocusedRowHandle)
                Else
                    gvExplorer.SelectRow(gvExplorer.FocusedRowHandle)
                End If
                Dim nodDT As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FocusedNode
                ' The focused tree node decides whether this folder can receive rows at all. "LC",
                ' "DV" and "MWN" nodes refuse. So do "MC" nodes at level 1 and the level-2 "MN"
                ' node for ComputerNearMe.
                If nodDT.Tag = "LC" OrElse nodDT.Tag = "DV" OrElse nodDT.Tag = "MWN" Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                ElseIf nodDT.Tag = "MC" AndAlso nodDT.Level = 1 Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                ElseIf nodDT.Tag = "MN" AndAlso nodDT.Level = 2 AndAlso nodDT("FOLDER") = My.Resources.Windows_ComputerNearMe Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                ElseIf blnthumbnail = False AndAlso gvExplorer.FocusedRowHandle = ghinfo.RowHandle Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                ElseIf blnthumbnail AndAlso lvexplorer.FocusedRowHandle = lhinfo.RowHandle Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                ElseIf blnthumbnail Then
                    If lvexplorer.GetRowCellValue(lvexplorer.FocusedRowHandle, lvexplorer.Columns("PATH")) IsNot DBNull.Value Then
                        ' my_profile is the last segment of the dragged row's PATH. For example,
                        ' "C:\Users\x" gives "x", which is then compared against the resource
                        ' names.
                        Dim my_profile = Path.GetFileName(CStr(lvexplorer.GetRowCellValue(lvexplorer.FocusedRowHandle, lvexplorer.Columns("PATH"))))

                        If nodDT.Level = 1 AndAlso (my_profile = My.Resources.Windows_ComputerNearMe OrElse my_profile = My.Resources.Windows_EntireNetwork) Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If

                        If nodDT.Level = 2 AndAlso my_profile = My.Resources.Windows_MWN Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                        ' The target must be a data row (handle 0 or more), must not have TAG "c",
                        ' and must not be row 0 with a null PATH. Otherwise the effect is None.
                        If Not (lhinfo.RowHandle < 0 OrElse lvexplorer.GetRowCellValue(lhinfo.RowHandle, lvexplorer.Columns("TAG")) = "c" OrElse (lhinfo.RowHandle = 0 AndAlso lvexplorer.GetRowCellValue(lhinfo.RowHandle, lvexplorer.Columns("PATH")) Is DBNull.Value)) Then
                            ' Only focused nodes under an "LC" or "DV" root get an effect here.
                            ' Any other root leaves e.Effect unchanged before the exit.
                            Select Case nodDT.RootNode.Tag
                                Case "LC"
                                    ' Under an "LC" root, a focused level-1 "MN" node also refuses
                                    ' targets whose own file name is EntireNetwork or
                                    ' ComputerNearMe.
                                    If nodDT.Tag = "MN" And nodDT.Level = 1 Then
                                        my_profile = Path.GetFileName(CStr(lvexplorer.GetRowCellValue(lhinfo.RowHandle, lvexplorer.Columns("PATH"))))
                                        If my_profile = My.Resources.Windows_EntireNetwork OrElse my_profile = My.Resources.Windows_ComputerNearMe Then
                                            e.Effect = DragDropEffects.None
                                        Else
                                            ' KeyState 9 is the left button (1) plus Ctrl (8), so
                                            ' a plain Ctrl-drag copies. Any other state moves,
                                            ' including Ctrl+Shift, which gives 13.
                                            If e.KeyState = 9 Then
                                                e.Effect = DragDropEffects.Copy
                                            Else
                                                e.Effect = DragDropEffects.Move
                                            End If
                                        End If
                                    Else
                                        If e.KeyState = 9 Then
                                            e.Effect = DragDropEffects.Copy
                                        Else
                                            e.Effect = DragDropEffects.Move
                                        End If
                                    End If
                                Case "DV"
                                    If e.KeyState = 9 Then
                                        e.Effect = DragDropEffects.Copy
                                    Else
                                        e.Effect = DragDropEffects.Move
                                    End If
                            End Select
                        Else
                            e.Effect = DragDropEffects.None
                        End If
                    Else
                        e.Effect = DragDropEffects.None
                    End If

                    ' The thumbnail case ends here, so the table-view checks below never run in
                    ' thumbnail mode.
                    Exit Sub
                End If
                ' A null PATH on the dragged row skips every check and ends in None at the bottom.
                If gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("PATH")) IsNot DBNull.Value Then
                    Dim my_profile = Path.GetFileName(CStr(gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("PATH"))))

                    If nodDT.Level = 1 AndAlso (my_profile = My.Resources.Windows_ComputerNearMe OrElse my_profile = My.Resources.Windows_EntireNetwork) Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If

                    If nodDT.Level = 2 AndAlso my_profile = My.Resources.Windows_MWN Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If
                    ' These are the same target rules as in the thumbnail path. A negative handle,
                    ' a "c" row, or row 0 with a null PATH moves on to the PDF test instead.
                    If Not (ghinfo.RowHandle < 0 OrElse gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("TAG")) = "c" OrElse (ghinfo.RowHandle = 0 AndAlso gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("PATH")) Is DBNull.Value)) Then
                        Select Case nodDT.RootNode.Tag
                            Case "LC"
                                If nodDT.Tag = "MN" And nodDT.Level = 1 Then
                                    my_profile = Path.GetFileName(CStr(gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("PATH"))))
                                    If my_profile = My.Resources.Windows_EntireNetwork OrElse my_profile = My.Resources.Windows_ComputerNearMe Then
                                        e.Effect = DragDropEffects.None
                                    Else
                                        If e.KeyState = 9 Then
                                            e.Effect = DragDropEffects.Copy
                                        Else
                                            e.Effect = DragDropEffects.Move
                                        End If
                                    End If
                                Else
                                    If e.KeyState = 9 Then
                                        e.Effect = DragDropEffects.Copy
                                    Else
                                        e.Effect = DragDropEffects.Move
                                    End If
                                End If
                            Case "DV"
                                If e.KeyState = 9 Then
                                    e.Effect = DragDropEffects.Copy
                                Else
                                    e.Effect = DragDropEffects.Move
                                End If
                        End Select
                        ' The handler exits even when the root tag is neither "LC" nor "DV", in
                        ' which case the previous effect is kept.
                        Exit Sub
                    ElseIf gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("TAG")) = "c" AndAlso gvExplorer.GetRowCellValue(ghinfo.RowHandle, gvExplorer.Columns("EXTENSION")).ToString = ".PDF" AndAlso gvExplorer.GetRowCellValue(gvExplorer.FocusedRowHandle, gvExplorer.Columns("EXTENSION")).ToString = ".PDF" Then
                        If e.KeyState = 9 Then
                            e.Effect = DragDropEffects.Copy
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                        Exit Sub
                    End If
                End If
                ' This is reached when the dragged row's PATH is null, or when the target failed
                ' both the general rules and the PDF rule.
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
