Imports Xunit

' frmMain's tree tools: the folder search of the tree's box, a found folder opened with
' Enter; Folder Usage of the tree's folder; a folder dragged onto another, moved or
' copied with Ctrl, with the mouse.
Public Class MainTests_A_Tree

    Private Shared Sub KeyUp(ByVal ctl As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>A folder of the tree dragged with the mouse onto another (Ctrl held: a copy): pressed, moved in steps, released.</summary>
    Private Shared Sub DropFolder(ByVal frm As ZenriMex.frmMain, ByVal strDragPath As String, ByVal strTargetPath As String, ByVal effect As DragDropEffects)
        ' the window raised and focused (a window manager's part of a click on it), the tree shown as it stands
        Xdo("windowraise " & frm.Handle.ToInt64 & " windowfocus " & frm.Handle.ToInt64)
        Dim nodDrag As DevExpress.XtraTreeList.Nodes.TreeListNode = FolderNode(frm, strDragPath)
        Dim nodTarget As DevExpress.XtraTreeList.Nodes.TreeListNode = FolderNode(frm, strTargetPath)
        nodDrag.EnsureVisible()
        nodTarget.EnsureVisible()
        Application.DoEvents()
        Dim rcFrom As Drawing.Rectangle = nodDrag.Bounds, rcTo As Drawing.Rectangle = nodTarget.Bounds
        Dim strCtrl As String = If(effect = DragDropEffects.Copy, "keydown ctrl ", "")
        Dim strMoves As String = String.Join(" sleep 0.1 ", Enumerable.Range(1, 8).Select(Function(i) MoveTo(frm.trvExplorer, New Drawing.Rectangle(rcFrom.Location + New Drawing.Size((rcTo.X - rcFrom.X) * i \ 8, (rcTo.Y - rcFrom.Y) * i \ 8), rcTo.Size))))
        Xdo(MoveTo(frm.trvExplorer, rcFrom) & " sleep 0.2 mousedown 1 sleep 0.2 " & strCtrl & "sleep 0.2 " & strMoves & " sleep 0.3 mouseup 1" & If(strCtrl = "", "", " keyup ctrl"))
    End Sub

    <Fact>
    Public Sub FolderSearchFindsTheFolderAndEnterShowsItInTheTree()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Search"))
            Dim strName As String = Unique("Quarterly")
            Dim strSub As String = NewSubfolder(strCab, strName)
            Dim strDoc As String = Unique("q1") & ".txt"
            NewDocument(strSub, strDoc, "q1")
            frm.RefreshTree(frm.Getnode("DV"))
            frm.mruSrchFldr.Text = strName.Substring(strName.Length - 9)
            ' Enter in the box runs the search
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.mruSrchFldr, {New KeyPressEventArgs(ChrW(Keys.Enter))})
            Assert.True(frm.TrvTop.Visible)
            Dim found As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.TrvTop.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single
            Assert.Equal(strSub, CStr(found.Tag))
            ' the result shows below the box, not under it
            Assert.True(frm.TrvTop.Top >= frm.mruSrchFldr.Bottom)
            frm.TrvTop.SetFocusedNode(found)
            KeyUp(frm.TrvTop, Keys.Enter)
            Assert.False(frm.TrvTop.Visible)
            Assert.Equal(strCab & "\" & strSub, CStr(frm.trvExplorer.FocusedNode("PATH")))
            WaitUntil(Function() GridNames(frm).Contains(strDoc))
            Assert.Equal({strDoc}, GridNames(frm).ToArray)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub FolderUsageCountsTheFoldersAndDocumentsBelowTheFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Usage"))
            Dim strSub As String = NewSubfolder(strCab, "Inner")
            NewDocument(strCab, "one.txt", "12345")
            NewDocument(strSub, "two.txt", "1234567")
            ShowFolder(frm, strCab)
            Messages.Clear()
            frm.popFolderUsageTree.PerformClick()
            Dim strMsg As String = Messages.Single
            Assert.Contains(ZenriMex.My.Resources.Grid_Cap_Foldername & ": 1", strMsg)
            Assert.Contains(ZenriMex.My.Resources.TotalFiles & " 2", strMsg)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub DraggingAFolderOntoAnotherMovesItThere()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Drag"))
            Dim strMoved As String = NewSubfolder(strCab, "Moved")
            Dim strInto As String = NewSubfolder(strCab, "Into")
            ShowFolder(frm, strCab)
            frm.trvExplorer.FocusedNode.Expanded = True
            Answers.Enqueue(DialogResult.Yes)
            DropFolder(frm, strCab & "\" & strMoved, strCab & "\" & strInto, DragDropEffects.Move)
            WaitUntil(Function() Scalar("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID = @I", "I", strMoved).Trim = strInto)
            Assert.Equal(strInto, Scalar("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID = @I", "I", strMoved))
            Assert.NotNull(FolderNode(frm, strCab & "\" & strInto & "\" & strMoved))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub DraggingAFolderOntoAnotherWithCtrlCopiesItWithItsDocument()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Copy"))
            Dim strCopied As String = NewSubfolder(strCab, "Copied")
            Dim strInto As String = NewSubfolder(strCab, "Into")
            NewDocument(strCopied, "inner.txt", "inner")
            ShowFolder(frm, strCab)
            frm.trvExplorer.FocusedNode.Expanded = True
            DropFolder(frm, strCab & "\" & strCopied, strCab & "\" & strInto, DragDropEffects.Copy)
            WaitUntil(Function() Scalar("SELECT COUNT(*) FROM CONTAINER C JOIN FOLDERSTRUCTURE F ON F.FOLDERID = C.FOLDERID WHERE F.FOLDERHEADER = @P", "P", strInto) = "1")
            Dim strCopy As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @P AND FOLDERNAME = 'Copied'", "P", strInto).Trim
            Assert.NotEqual("", strCopy)
            Assert.Equal("inner.txt", Scalar("SELECT FILENAME FROM CONTAINER WHERE FOLDERID = @F", "F", strCopy))
            Assert.Equal("inner", Text.Encoding.UTF8.GetString(CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = @F", New ArrayList From {"F"}, New ArrayList From {strCopy}, True), Byte())))
            ' the original stays where it was
            Assert.Equal(strCab, Scalar("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID = @I", "I", strCopied).Trim)
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
