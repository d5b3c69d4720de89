Imports Xunit

' frmMain's browsing (J-018m-01 a folder chosen in the tree fills the grid, J-018m-03 a folder row
' opened in a new tab, J-018m-04 up one folder) on a cabinet with a subfolder and documents made for
' the test.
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
End Class
