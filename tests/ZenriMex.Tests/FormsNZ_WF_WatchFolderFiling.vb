Imports System.Windows.Forms
Imports Xunit

' frmWatchFolderFiling as the main window's Filing Area opens it (its file list, location tree and name box in view): two documents waiting in
' the user's local watch folder (one that deletes what it files), the watch folder clicked in its
' tree, the cabinet chosen as the location, each document clicked in the list and filed in turn: File
' stores it in the cabinet under its own name and takes it out of the watch folder. The viewer's bar
' is not covered by the page; OCR's language menu opens from the bar's overflow.
Public Class FormsNZ_WF_WatchFolderFiling
    <Fact>
    Public Sub LocalWatchFolderDocumentsAreFiledIntoTheCabinetEachUnderItsOwnName()
        Using w As New MainBWindow("Filing area")
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "wf" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim strStem As String = Unique("Letter").Replace(" ", "_")
            Dim names As String() = {strStem & ".pdf", strStem & "_memo.txt"}
            IO.File.Copy(NewPdf("letter"), IO.Path.Combine(strDir, names(0)))
            IO.File.WriteAllText(IO.Path.Combine(strDir, names(1)), "memo text")
            Dim sizes As Long() = names.Select(Function(n) New IO.FileInfo(IO.Path.Combine(strDir, n)).Length).ToArray
            Dim strWF As String = (800000000 + New Random().Next(99999999)).ToString
            Exec("INSERT INTO WATCHFOLDER (WFID, FOLDERNAME, FOLDERPATH, INCLUDESUBFOL, USERID, COMPUTERNAME, LOCAL_GLOBALWATCHFOLDER, KEEPORIGINALDATE, DELETEFROMSOURCE) " &
                 "VALUES (@W, @N, @P, 0, 'UR0001', @C, 0, 0, 1)", "W", strWF, "N", Unique("Scans"), "P", strDir, "C", ZenriMex.MainModule.strComputerName)
            w.Frm.tbtnFillingArea.PerformClick()
            Dim frm As ZenriMex.frmWatchFolderFiling = Application.OpenForms.OfType(Of ZenriMex.frmWatchFolderFiling).Single
            Try
                ' the file list, the location tree and the name box shown within the window
                For Each ctl As Control In New Control() {frm.gdFileData, frm.trvFilingLoc, frm.mruFlnmWF}
                    Dim r As Drawing.Rectangle = frm.RectangleToClient(ctl.RectangleToScreen(ctl.ClientRectangle))
                    Assert.True(ctl.Visible AndAlso r.Width > 0 AndAlso r.Height > 0 AndAlso frm.ClientRectangle.Contains(r), ctl.Name)
                Next
                ' the viewer's bar (zoom, rotate, pages, OCR language) above the page, not under it
                Dim rBar As Drawing.Rectangle = frm.StandaloneBarDockViewTop.Bounds
                Assert.True(rBar.Height > 0 AndAlso Not rBar.IntersectsWith(frm.GdViewerWatchFolder.Bounds), "viewer bar " & rBar.ToString)
                ' the bar's overflow opened, a click on the arrow of OCR there: its language menu shows
                frm.BarViewTop.OverflowButton.ShowDropDown()
                Dim ocr As ToolStripSplitButton = frm.BarViewTop.Items.OfType(Of ToolStripSplitButton).Single(Function(i) i.Text = frm.tbtnOCR.Caption)
                Assert.Equal(ToolStripItemPlacement.Overflow, ocr.Placement)
                For Each strEvent As String In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
                    Raise(ocr.GetCurrentParent, strEvent, New Drawing.Point(ocr.Bounds.Right - ocr.DropDownButtonWidth \ 2, ocr.Bounds.Y + ocr.Bounds.Height \ 2))
                Next
                Assert.True(ocr.DropDown.Visible AndAlso ocr.DropDownItems.Cast(Of ToolStripItem).Any(Function(i) i.Text = frm.tbtnGerman.Caption))
                ocr.HideDropDown()
                frm.BarViewTop.OverflowButton.HideDropDown()
                ' the watch folder clicked in the local root
                Dim root As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvWF.Nodes(0)
                root.Expanded = True
                Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = root.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n.Tag) = strWF)
                frm.trvWF.SetFocusedNode(node)
                Raise(frm.trvWF, "OnMouseUp", Center(node.Bounds))

                ' the cabinet chosen as the location
                Dim dvRoot As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvFilingLoc.Nodes(0)
                dvRoot.Expanded = True
                Dim cab As DevExpress.XtraTreeList.Nodes.TreeListNode = dvRoot.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n("PATH") & "") = w.CabinetId)
                frm.trvFilingLoc.SetFocusedNode(cab)

                ' the memo clicked in the list (its name in the name box), then the PDF clicked and filed, then the memo
                ClickRow(frm, names(1))
                For Each strName As String In names
                    ClickRow(frm, strName)
                    Assert.Equal(IO.Path.GetFileNameWithoutExtension(strName), frm.mruFlnmWF.Text)
                    frm.btnFilling.PerformClick()
                Next
            Finally
                frm.Close()
                frm.Dispose()
            End Try
            ' each document's content in the cabinet under its own name, no longer waiting in the watch folder
            For i As Integer = 0 To 1
                Assert.False(IO.File.Exists(IO.Path.Combine(strDir, names(i))))
                Assert.Equal(sizes(i).ToString, Scalar("SELECT OCTET_LENGTH(DOCUMENT) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", w.CabinetId, "N", names(i)))
            Next
            Exec("DELETE FROM WATCHFOLDER WHERE WFID = @W", "W", strWF)
            IO.Directory.Delete(strDir, True)
        End Using
    End Sub

    ' A local watch folder's document clicked in the list, then a key pressed in the watch folder
    ' tree (Right), the cabinet chosen and File pressed: the selected document is filed.
    <Fact>
    Public Sub LocalWatchFolderDocumentIsFiledWithoutAClickInTheList()
        Using w As New MainBWindow("Filing area")
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "wf" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim strName As String = Unique("Memo").Replace(" ", "_") & ".txt"
            IO.File.WriteAllText(IO.Path.Combine(strDir, strName), "memo text")
            Dim strWF As String = (800000000 + New Random().Next(99999999)).ToString
            Exec("INSERT INTO WATCHFOLDER (WFID, FOLDERNAME, FOLDERPATH, INCLUDESUBFOL, USERID, COMPUTERNAME, LOCAL_GLOBALWATCHFOLDER, KEEPORIGINALDATE, DELETEFROMSOURCE) " &
                 "VALUES (@W, @N, @P, 0, 'UR0001', @C, 0, 0, 1)", "W", strWF, "N", Unique("Scans"), "P", strDir, "C", ZenriMex.MainModule.strComputerName)
            w.Frm.tbtnFillingArea.PerformClick()
            Dim frm As ZenriMex.frmWatchFolderFiling = Application.OpenForms.OfType(Of ZenriMex.frmWatchFolderFiling).Single
            Try
                Dim root As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvWF.Nodes(0)
                root.Expanded = True
                Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = root.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n.Tag) = strWF)
                frm.trvWF.SetFocusedNode(node)
                Raise(frm.trvWF, "OnMouseUp", Center(node.Bounds))
                ClickRow(frm, strName)
                GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.trvWF, New Object() {New KeyEventArgs(Keys.Right)})
                Dim dvRoot As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvFilingLoc.Nodes(0)
                dvRoot.Expanded = True
                frm.trvFilingLoc.SetFocusedNode(dvRoot.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n("PATH") & "") = w.CabinetId))
                Assert.Equal(1, frm.gvFiledata.SelectedRowsCount)
                frm.btnFilling.PerformClick()
            Finally
                frm.Close()
                frm.Dispose()
            End Try
            Assert.False(IO.File.Exists(IO.Path.Combine(strDir, strName)))
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", w.CabinetId, "N", strName))
            Exec("DELETE FROM WATCHFOLDER WHERE WFID = @W", "W", strWF)
            IO.Directory.Delete(strDir, True)
        End Using
    End Sub

    ' Two local watch folders whose description is null: the local root opened, both folders are listed under it.
    <Fact>
    Public Sub LocalWatchFoldersWithANullDescriptionAreAllListed()
        Using w As New MainBWindow("Filing area")
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "wf" & Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim ids As String() = {(800000000 + New Random().Next(99999999)).ToString, ""}
            ids(1) = (CLng(ids(0)) + 1).ToString
            For Each strWF As String In ids
                Exec("INSERT INTO WATCHFOLDER (WFID, FOLDERNAME, FOLDERPATH, INCLUDESUBFOL, USERID, COMPUTERNAME, LOCAL_GLOBALWATCHFOLDER, KEEPORIGINALDATE, DELETEFROMSOURCE, DESCRIPTION) " &
                     "VALUES (@W, @N, @P, 0, 'UR0001', @C, 0, 0, 0, NULL)", "W", strWF, "N", Unique("Scans"), "P", strDir, "C", ZenriMex.MainModule.strComputerName)
            Next
            w.Frm.tbtnFillingArea.PerformClick()
            Dim frm As ZenriMex.frmWatchFolderFiling = Application.OpenForms.OfType(Of ZenriMex.frmWatchFolderFiling).Single
            Try
                Dim root As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvWF.Nodes(0)
                root.Expanded = True
                Dim listed As String() = root.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(n) CStr(n.Tag)).ToArray
                Assert.Contains(ids(0), listed)
                Assert.Contains(ids(1), listed)
            Finally
                frm.Close()
                frm.Dispose()
            End Try
            Exec("DELETE FROM WATCHFOLDER WHERE WFID IN (@A, @B)", "A", ids(0), "B", ids(1))
            IO.Directory.Delete(strDir, True)
        End Using
    End Sub

    ''' <summary>A click on the file of that name in the list, where its row is drawn.</summary>
    Private Shared Sub ClickRow(ByVal frm As ZenriMex.frmWatchFolderFiling, ByVal strName As String)
        Dim intRow As Integer = Enumerable.Range(0, frm.gvFiledata.RowCount).Single(Function(i) CStr(frm.gvFiledata.GetRowCellValue(i, "NAME")) = strName)
        Dim pt As Drawing.Point = Center(frm.gdFileData.GetRowDisplayRectangle(intRow, False))
        Raise(frm.gdFileData, "OnMouseDown", pt)
        Raise(frm.gdFileData, "OnMouseUp", pt)
    End Sub

    Private Shared Function Center(ByVal r As Drawing.Rectangle) As Drawing.Point
        Return New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
    End Function

    ''' <summary>A left click's mouse event of that name on the control, as its window raises it.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal strName As String, ByVal pt As Drawing.Point)
        GetType(Control).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(ctl, New Object() {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
    End Sub
End Class
