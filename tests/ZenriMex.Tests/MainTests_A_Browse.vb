Imports Xunit

' frmMain's browsing (a folder chosen in the tree fills the grid, a folder row
' opened in a new tab, up one folder, a folder row double-clicked, a column sorted) on a
' cabinet with a subfolder and documents made for the test.
Public Class MainTests_A_Browse

    <Fact>
    Public Sub ASubfolderChosenInTheTreeListsItsDocumentsInTheTab()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Browse"))
            Dim strSub As String = NewSubfolder(strCab, "Letters")
            Dim strTop As String = Unique("top") & ".txt", strInner As String = Unique("inner") & ".txt"
            NewDocument(strCab, strTop, "top")
            NewDocument(strSub, strInner, "inner")
            ShowFolder(frm, strCab)
            Assert.Equal({"Letters", strTop}, GridNames(frm).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray)
            ShowFolder(frm, strCab & "\" & strSub)
            Assert.Equal({strInner}, GridNames(frm).ToArray)
            Assert.Equal("Letters", frm.tcmain.SelectedTabPage.Text)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub UpFolderShowsTheParentFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Up"))
            Dim strSub As String = NewSubfolder(strCab, "Inner")
            Dim strTop As String = Unique("top") & ".txt"
            NewDocument(strCab, strTop, "top")
            ShowFolder(frm, strCab & "\" & strSub)
            Assert.Empty(GridNames(frm))
            frm.tbtnUpfolder.PerformClick()
            Assert.Equal(strCab, CStr(frm.trvExplorer.FocusedNode("PATH")))
            Assert.Contains(strTop, GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub BackAndForwardGoToTheFoldersOpenedBeforeAndAfter()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strFirst As String = NewCabinet(Unique("Contracts")), strSecond As String = NewCabinet(Unique("Letters"))
            ShowFolder(frm, strFirst)
            ShowFolder(frm, strSecond)
            frm.tbtnBack.PerformClick()
            Assert.Equal(strFirst, CStr(frm.trvExplorer.FocusedNode("PATH")))
            frm.tbtnForward.PerformClick()
            Assert.Equal(strSecond, CStr(frm.trvExplorer.FocusedNode("PATH")))
            Assert.False(frm.tbtnForward.Enabled)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AFolderRowOpensInANewTab()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = Unique("Tabs")
            Dim strCabId As String = NewCabinet(strCab)
            Dim strSub As String = NewSubfolder(strCabId, "Reports")
            Dim strInner As String = Unique("inner") & ".txt"
            NewDocument(strSub, strInner, "inner")
            ShowFolder(frm, strCabId)
            Dim pageFirst As DevExpress.XtraTab.XtraTabPage = frm.tcmain.SelectedTabPage
            SelectRows(frm, "Reports")
            frm.popOpenNewTabGrid.PerformClick()
            Assert.NotSame(pageFirst, frm.tcmain.SelectedTabPage)
            Assert.Equal("Reports", frm.tcmain.SelectedTabPage.Text)
            Assert.Equal({strInner}, GridNames(frm).ToArray)
            Assert.Equal(strCab, pageFirst.Text)
            Assert.True(frm.tcmain.TabPages.Contains(pageFirst))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ''' <summary>The grid's protected mouse handler called as a click at the middle of a cell (row -1: the column header) does it.</summary>
    Private Sub MouseOn(ByVal view As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal strHandler As String, ByVal intRow As Integer, ByVal strField As String, ByVal intClicks As Integer)
        Dim grid As DevExpress.XtraGrid.GridControl = view.GridControl
        Dim intColumn As Integer = view.Columns(strField).Index
        Dim r As Drawing.Rectangle = grid.GetCellDisplayRectangle(intColumn, intRow, False)
        Dim pt As New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
        Cursor.Position = grid.PointToScreen(pt)
        Dim args As Object = New MouseEventArgs(MouseButtons.Left, intClicks, pt.X, pt.Y, 0)
        If strHandler = "OnColumnHeaderMouseClick" Then args = New DataGridViewCellMouseEventArgs(intColumn, -1, 5, 5, CType(args, MouseEventArgs))
        GetType(DataGridView).GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType}, Nothing).Invoke(grid, {args})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ADoubleClickedCabinetOrFolderRowOpensItAndTheClientRunsOn()
        Start()
        Dim strCab As String = Unique("Double")
        Dim strCabId As String = NewCabinet(strCab)
        Dim strSub As String = NewSubfolder(strCabId, "Minutes")
        Dim strInner As String = Unique("inner") & ".txt"
        NewDocument(strSub, strInner, "inner")
        Dim strTop As String = Unique("top") & ".txt"
        NewDocument(strCabId, strTop, "top")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            frm.trvExplorer.SetFocusedNode(frm.Getnode("DV"))
            WaitUntil(Function() GridNames(frm).Contains(strCab))
            SelectRows(frm, strCab)
            Dim view = frm.gvActiveView
            MouseOn(view, "OnMouseDown", view.FocusedRowHandle, "NAME", 2)
            MouseOn(view, "OnDoubleClick", view.FocusedRowHandle, "NAME", 2)
            WaitUntil(Function() GridNames(frm).Contains(strTop))
            Assert.Equal(strCab, frm.tcmain.SelectedTabPage.Text)
            Assert.Equal(strCabId, CStr(frm.trvExplorer.FocusedNode("PATH")))
            SelectRows(frm, "Minutes")
            view = frm.gvActiveView
            MouseOn(view, "OnMouseDown", view.FocusedRowHandle, "NAME", 2)
            MouseOn(view, "OnDoubleClick", view.FocusedRowHandle, "NAME", 2)
            WaitUntil(Function() GridNames(frm).Contains(strInner))
            Assert.Equal({strInner}, GridNames(frm).ToArray)
            Assert.False(frm.IsDisposed)
            Assert.Equal(strCabId & "\" & strSub, CStr(frm.trvExplorer.FocusedNode("PATH")))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AfterSortingTheFocusedRowIsTheOneShownFocused()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCabId As String = NewCabinet(Unique("Sorted"))
            For Each strName As String In {"apple.txt", "banana.txt", "cherry.txt", "damson.txt"}
                NewDocument(strCabId, strName, strName)
            Next
            ShowFolder(frm, strCabId)
            Dim view = frm.gvActiveView
            Dim grid As DevExpress.XtraGrid.GridControl = view.GridControl
            ' banana's row clicked, then the Modified header once and the Name header twice: by name descending
            MouseOn(view, "OnMouseDown", GridNames(frm).IndexOf("banana.txt"), "NAME", 1)
            MouseOn(view, "OnMouseUp", GridNames(frm).IndexOf("banana.txt"), "NAME", 1)
            For Each strField As String In {"MODIFIED DATE", "NAME", "NAME"}
                MouseOn(view, "OnMouseDown", -1, strField, 1)
                MouseOn(view, "OnMouseUp", -1, strField, 1)
                MouseOn(view, "OnColumnHeaderMouseClick", -1, strField, 1)
            Next
            Assert.Equal({"damson.txt", "cherry.txt", "banana.txt", "apple.txt"}, GridNames(frm).ToArray)
            Dim intShown As Integer = grid.CurrentCell.RowIndex
            Assert.Equal("banana.txt", CStr(grid.Rows(intShown).Cells(view.Columns("NAME").Index).Value))
            Assert.Equal("banana.txt", CStr(view.GetFocusedDataRow()("NAME")))
            Assert.Equal({intShown}, view.GetSelectedRows)
            Assert.Equal({intShown}, grid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).ToArray)
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
