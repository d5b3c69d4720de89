Imports System.IO
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo

''' <summary>
''' The grid's own events: the menus that follow its selection and its right click, opening a
''' folder or document by double click or Enter, keys (Delete, F2, Ctrl+A, Backspace), renaming in
''' place (the detail view's editor, the card view's name box), dragging rows out of it, and the
''' look of checked-out and shortcut rows.
''' </summary>
Partial Public Class clsGrid

    Private ptDragStart As Point = Point.Empty

#Region " Focus, click, keys "
    Private Sub gdExplorer_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles gdExplorer.GotFocus
        blnClickOnGrid = True
    End Sub

    ''' <summary>A grid just made starts with nothing selected; the status bar counts its rows.</summary>
    Private Sub gdExplorer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles gdExplorer.Load
        Try
            CType(gdExplorer.MainView, ColumnView).ClearSelection()
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The menus, the right-hand panel, the information tab and the preview follow the row clicked; a right click shows the rows' menu, or the empty area's.</summary>
    Private Sub gvExplorer_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gvExplorer.MouseUp, lvexplorer.MouseUp
        Try
            ptDragStart = Point.Empty
            Dim view As ColumnView = CType(sender, ColumnView)
            Dim intRow As Integer = RowAt(view, e.Location)
            If e.Button = MouseButtons.Right AndAlso intRow >= 0 AndAlso Not view.IsRowSelected(intRow) Then
                view.ClearSelection()
                view.FocusedRowHandle = intRow
                view.SelectRow(intRow)
            End If
            blnClickOnGrid = intRow >= 0
            If intRow < 0 Then view.ClearSelection()
            objMain.GridSelectionMenu(e.Button = MouseButtons.Right, If(objMain.tcmain.SelectedTabPage.Tag = "<Search>", "F", "E"), "N", False)
            StatusbarDisplay()
            If intRow >= 0 Then
                objMain.ShowRightPanelProfile()
                objMain.ShowDocumentViewer("")
                objMain.SetTab()
            End If
            If e.Button <> MouseButtons.Right Then Exit Sub
            If intRow >= 0 Then
                objMain.PopupGridFileFolder.ShowPopup(gdExplorer.PointToScreen(e.Location))
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                objMain.PopupGridBlankArea.ShowPopup(gdExplorer.PointToScreen(e.Location))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The row under a point of the grid, or -1.</summary>
    Private Function RowAt(ByVal view As ColumnView, ByVal pt As Point) As Integer
        If TypeOf view Is GridView Then
            Dim hi As GridHitInfo = CType(view, GridView).CalcHitInfo(pt)
            If hi.InRow Then Return hi.RowHandle
        ElseIf TypeOf view Is LayoutView Then
            Dim hi As LayoutViewHitInfo = CType(view, LayoutView).CalcHitInfo(pt)
            If hi.IsValid AndAlso hi.RowHandle >= 0 Then Return hi.RowHandle
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Double click (and Enter): a folder row opens the folder, ".." its parent, a document row
    ''' the document.
    ''' </summary>
    Private Sub gvExplorer_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvExplorer.DoubleClick, lvexplorer.DoubleClick
        Try
            If objMain.blnPreventEventOnGridDoubleClick Then Exit Sub
            Dim view As ColumnView = CType(sender, ColumnView)
            If TypeOf e Is MouseEventArgs AndAlso RowAt(view, CType(e, MouseEventArgs).Location) < 0 Then Exit Sub
            OpenFocusedRow(view)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OpenFocusedRow(ByVal view As ColumnView)
        If view.FocusedRowHandle < 0 Then Exit Sub
        Dim strName As String = CStr(view.GetFocusedRowCellValue("NAME") & "")
        Dim strTag As String = CStr(view.GetFocusedRowCellValue("TAG") & "")
        Dim strPath As String = CStr(view.GetFocusedRowCellValue("PATH") & "")
        blnClickOnGrid = True
        If strName = ".." Then
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FocusedNode
            If node IsNot Nothing AndAlso node.ParentNode IsNot Nothing Then objMain.trvExplorer.SetFocusedNode(node.ParentNode)
        ElseIf strTag = "b" OrElse CStr(view.GetFocusedRowCellValue("ID") & "").Trim = "DR" Then
            OpenLocation(strPath)
        ElseIf strTag = "c" Then
            clsFile.FileOpen(False, "", New String() {CStr(view.GetFocusedRowCellValue("ID") & "").Trim}, False, True)
        End If
    End Sub

    ''' <summary>Enter opens, Delete deletes, F2 renames, Ctrl+A selects all, Backspace goes up a folder.</summary>
    Private Sub gvExplorer_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gvExplorer.KeyDown, lvexplorer.KeyDown
        Try
            Dim view As ColumnView = CType(sender, ColumnView)
            If view.OptionsBehavior.Editable AndAlso blnRename Then Exit Sub
            blnClickOnGrid = True
            Select Case e.KeyCode
                Case Keys.Enter
                    OpenFocusedRow(view)
                    e.Handled = True
                Case Keys.Delete
                    If objMain.mnuDelete.Enabled Then objMain.mnuDelete.PerformClick()
                    e.Handled = True
                Case Keys.F2
                    If objMain.mnuRename.Enabled Then objMain.mnuRename.PerformClick()
                    e.Handled = True
                Case Keys.A
                    If e.Control Then
                        view.SelectAll()
                        e.Handled = True
                    End If
                Case Keys.Back
                    objMain.tbtnUpfolder.PerformClick()
                    e.Handled = True
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Moving through the rows by keyboard: the menus, the status bar, the right-hand panel and the information tab follow.</summary>
    Private Sub gvExplorer_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gvExplorer.KeyUp, lvexplorer.KeyUp
        Try
            If blnRename Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Space, Keys.A
                    objMain.GridSelectionMenu(False, If(objMain.tcmain.SelectedTabPage.Tag = "<Search>", "F", "E"), "N", True)
                    StatusbarDisplay()
                    objMain.ShowRightPanelProfile()
                    objMain.SetTab()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Rename in place "
    ''' <summary>
    ''' Starts renaming the focused row: the detail view edits its NAME cell, the card view shows the
    ''' name box (headerEdit) over the grid; the edit's end renames it.
    ''' </summary>
    Public Sub StartRename()
        Dim view As ColumnView = CType(gdExplorer.MainView, ColumnView)
        If view.FocusedRowHandle < 0 Then Exit Sub
        blnRename = True
        If TypeOf view Is GridView Then
            view.OptionsBehavior.Editable = True
            view.FocusedColumn = view.Columns("NAME")
            view.ShowEditor()
        Else
            blnEnterOnRename = False
            headerEdit.Text = CStr(view.GetFocusedRowCellValue("NAME") & "")
            headerEdit.SetBounds(4, 4, Math.Max(120, gdExplorer.Width \ 3), headerEdit.Height)
            headerEdit.Show()
            headerEdit.BringToFront()
            headerEdit.Focus()
            headerEdit.SelectAll()
        End If
    End Sub

    ''' <summary>The card view's name box: Enter takes the name, Escape keeps the old one.</summary>
    Private Sub headerEdit_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles headerEdit.KeyUp
        If e.KeyCode = Keys.Enter Then
            blnEnterOnRename = True
            EndHeaderRename(True)
        ElseIf e.KeyCode = Keys.Escape Then
            blnEnterOnRename = True
            EndHeaderRename(False)
        End If
    End Sub

    ''' <summary>Leaving the name box takes the name typed, unless Enter or Escape already ended it.</summary>
    Private Sub headerEdit_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles headerEdit.Leave
        If blnEnterOnRename Then
            blnEnterOnRename = False
            Exit Sub
        End If
        EndHeaderRename(True)
    End Sub

    Private Sub EndHeaderRename(ByVal blnTake As Boolean)
        headerEdit.Hide()
        If Not blnRename Then Exit Sub
        If blnTake Then
            lvexplorer.SetFocusedRowCellValue("NAME", headerEdit.Text)
        Else
            blnRename = False
        End If
    End Sub

    ''' <summary>
    ''' A new name in the NAME column while renaming: the vault's document or folder takes it; a
    ''' name refused (empty, a character Windows names cannot have, a name the folder already
    ''' has) puts the old name back.
    ''' </summary>
    Private Sub gvExplorer_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles gvExplorer.CellValueChanged, lvexplorer.CellValueChanged
        If Not blnRename OrElse e.Column Is Nothing OrElse e.Column.FieldName <> "NAME" Then Exit Sub
        Dim view As ColumnView = CType(sender, ColumnView)
        blnRename = False
        view.OptionsBehavior.Editable = False
        Try
            Dim strId As String = CStr(view.GetRowCellValue(e.RowHandle, "ID") & "").Trim
            If strId = "DR" Then strId = Path.GetFileName(CStr(view.GetRowCellValue(e.RowHandle, "PATH")))
            Dim strNew As String = CStr(e.Value & "")
            If strNew = objMain.strOldObjName Then Exit Sub
            If objMain.RenameFileFolder(strId, strNew) Then
                If strId.StartsWith("FL") Then
                    Dim strName As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId))
                    If strName <> strNew Then view.SetRowCellValue(e.RowHandle, "NAME", strName)
                End If
                If objMain.trvExplorer.FocusedNode IsNot Nothing Then EditHashTable(Path.GetFileName(CStr(objMain.trvExplorer.FocusedNode("PATH"))), False)
            Else
                view.SetRowCellValue(e.RowHandle, "NAME", objMain.strOldObjName)
            End If
        Catch ex As Exception
            view.SetRowCellValue(e.RowHandle, "NAME", objMain.strOldObjName)
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Dragging rows out "
    Private Sub gdExplorer_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdExplorer.MouseDown
        blnClickOnGrid = True
        If e.Button = MouseButtons.Left AndAlso RowAt(CType(gdExplorer.MainView, ColumnView), e.Location) >= 0 Then
            ptDragStart = e.Location
        Else
            ptDragStart = Point.Empty
        End If
    End Sub

    Private Sub gdExplorer_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdExplorer.MouseUp
        ptDragStart = Point.Empty
    End Sub

    ''' <summary>
    ''' Dragging the selected rows: inside the vault they are moved (copied with Ctrl) where they are
    ''' dropped (arrDragDropList); out of the client the documents go as files (taken out to the
    ''' drop folder).
    ''' </summary>
    Private Sub gdExplorer_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdExplorer.MouseMove
        Try
            If ptDragStart = Point.Empty OrElse e.Button <> MouseButtons.Left OrElse blnRename Then Exit Sub
            Dim rect As New Rectangle(ptDragStart.X - SystemInformation.DragSize.Width \ 2, ptDragStart.Y - SystemInformation.DragSize.Height \ 2, SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)
            If rect.Contains(e.Location) Then Exit Sub
            ptDragStart = Point.Empty
            Dim view As ColumnView = CType(gdExplorer.MainView, ColumnView)
            arrDragDropList.Clear()
            Dim lstFiles As New Specialized.StringCollection
            For Each intRow As Integer In view.GetSelectedRows()
                Dim strPath As String = CStr(view.GetRowCellValue(intRow, "PATH") & "")
                Dim strId As String = CStr(view.GetRowCellValue(intRow, "ID") & "").Trim
                If strPath = "" OrElse Not (strId.StartsWith("FL") OrElse strId.StartsWith("FD")) Then Continue For
                arrDragDropList.Add(strPath)
                If strId.StartsWith("FL") AndAlso FileFolderRight(strId, RIGHT.EXPORT) Then
                    Dim strLocal As String = Path.Combine(dropLocation, CStr(view.GetRowCellValue(intRow, "NAME")))
                    Directory.CreateDirectory(dropLocation)
                    If DownloadFile(strLocal, strId, False, True, Nothing, True, False) Then lstFiles.Add(strLocal)
                End If
            Next
            If arrDragDropList.Count = 0 Then Exit Sub
            Dim data As New DataObject
            data.SetData("MelranexFormat", True)
            If lstFiles.Count > 0 Then data.SetFileDropList(lstFiles)
            blnDragOrCopy = True
            gdExplorer.DoDragDrop(data, DragDropEffects.Copy Or DragDropEffects.Move)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            blnDragOrCopy = False
        End Try
    End Sub
#End Region

#Region " Look of the rows "
    ''' <summary>Rows checked out show in the check-out colour (blue by this user, red by another); shortcuts in italics.</summary>
    Private Sub gvExplorer_RowCellStyle(ByVal sender As Object, ByVal e As RowCellStyleEventArgs) Handles gvExplorer.RowCellStyle
        Try
            Dim view As GridView = CType(sender, GridView)
            Dim strOut As String = CStr(view.GetRowCellValue(e.RowHandle, "CHECK OUT") & "").Trim
            If strOut <> "" Then e.Appearance.ForeColor = If(strOut = strUserId, Color.Blue, Color.Firebrick)
            If CStr(view.GetRowCellValue(e.RowHandle, "LINKTO") & "").Trim <> "" Then e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Italic)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The size cell of a folder stays empty; a document's shows its display size.</summary>
    Private Sub gvExplorer_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gvExplorer.CustomDrawCell
        If e.Column Is Nothing OrElse e.Column.FieldName <> "SIZE" Then Exit Sub
        Dim view As GridView = CType(sender, GridView)
        e.DisplayText = If(CStr(view.GetRowCellValue(e.RowHandle, "TAG") & "") = "c", CStr(view.GetRowCellValue(e.RowHandle, "DISPLAY SIZE") & ""), "")
    End Sub

    ''' <summary>A card's name field shows the name without a shortcut's ".lnk".</summary>
    Private Sub lvexplorer_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles lvexplorer.CustomDrawCardFieldValue
        If e.Column Is Nothing OrElse e.Column.FieldName <> "NAME" Then Exit Sub
        Dim strName As String = CStr(lvexplorer.GetRowCellValue(e.RowHandle, "NAME") & "")
        If strName.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) Then e.DisplayText = strName.Substring(0, strName.Length - 4)
    End Sub
#End Region

End Class
