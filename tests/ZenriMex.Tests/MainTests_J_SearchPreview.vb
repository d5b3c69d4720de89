Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' The main window after a search and its preview (issue 46): the cabinet chosen after a search shows
' its own bar, panels and tool bar, and its grid is the one the commands work on; a document found
' inside its content is previewed with the searched word marked, also in Full Screen; the preview
' follows the row clicked.
Public Class MainTests_J_SearchPreview

    Private Shared Function GridIds(ByVal frm As ZenriMex.frmMain) As List(Of String)
        Return Enumerable.Range(0, frm.gvActiveView.RowCount).Select(Function(i) CStr(frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim).ToList
    End Function

    ''' <summary>The Advanced Search dialog (the tool bar's Advanced Search) run for the word, in names or inside the files.</summary>
    Private Shared Sub AdvancedSearch(ByVal w As MainBWindow, ByVal strWord As String, ByVal blnInsideFile As Boolean, ByVal strHit As String)
        OnDialog("frmSearch") = Sub(f)
                                    Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                    frm.mruSearchText.Text = strWord
                                    frm.cbkFileName.Checked = Not blnInsideFile
                                    frm.cbkInsideFile.Checked = blnInsideFile
                                    frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                End Sub
        w.Frm.tbtnAdvSearch.PerformClick()
        MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(strHit) AndAlso w.Frm.DvDocViewer.FileID = strHit, 20)
    End Sub

    ''' <summary>A left click where the control draws that point.</summary>
    Private Shared Sub Click(ByVal ctl As Control, ByVal pt As Drawing.Point)
        For Each strHandler As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>The viewer's Full Screen: the document its window shows, " marked" when the word is marked there.</summary>
    Private Shared Function FullScreen(ByVal w As MainBWindow, ByVal strWord As String) As String
        Dim strShown As String = Nothing
        OnDialog("frmPreview") = Later(Sub(f)
                                           Dim viewer As dvDocViewer.dvDocViewer = CType(f, ZenriMex.frmPreview).DvDocViewer
                                           Dim text As RichTextBox = FieldOf(Of RichTextBox)(viewer, "richEdit")
                                           text.Select(Math.Max(0, text.Text.IndexOf(strWord)), strWord.Length)
                                           strShown = viewer.FileID & If(text.SelectionColor.ToArgb = Drawing.Color.Red.ToArgb, " marked", "")
                                           f.Close()
                                       End Sub)
        FieldOf(Of DevExpress.XtraBars.BarButtonItem)(w.Frm.DvDocViewer, "btnFullScreen").PerformClick()
        Return strShown
    End Function

    <Fact>
    Public Sub AfterASearchTheCabinetShowsItsOwnBarPanelsAndToolBarAndItsGrid()
        Using w As New MainBWindow("After search")
            Dim strWord As String = "Zm" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("memo " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("memo"))
            Dim strOther As String = w.AddDocument("photo.txt", Text.Encoding.ASCII.GetBytes("photo"))
            w.ShowCabinet(2)
            Dim pageCabinet As DevExpress.XtraTab.XtraTabPage = w.Frm.tcmain.SelectedTabPage
            AdvancedSearch(w, strWord, False, strHit)
            ' the cabinet's tab chosen
            w.Frm.tcmain.SelectedTabPage = pageCabinet
            Assert.True({w.Frm.tbtnExplorer, w.Frm.tbtnRecycleBin, w.Frm.tbtnTask, w.Frm.tbtnLogout}.All(Function(b) b.Enabled))
            Assert.True(w.Frm.trvExplorer.Visible AndAlso w.Frm.trvTask.Visible AndAlso w.Frm.trvSearch.Visible AndAlso w.Frm.mruSrchFldr.Visible)
            Assert.True({w.Frm.tbtnNewFolder, w.Frm.tbtnUpfolder, w.Frm.tbsubSaveSearch}.All(Function(b) b.Visibility = DevExpress.XtraBars.BarItemVisibility.Always))
            ' a quick search, then the cabinet (the tree's node chosen before) clicked in the tree
            w.Frm.tbtnSearchMain.EditValue = strWord
            GetType(ZenriMex.frmMain).GetMethod("repmruSearch_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.Frm, {Nothing, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(w.Frm.repmruSearch.Buttons(0))})
            MainBWindow.WaitFor(Function() w.Frm.tcmain.SelectedTabPage IsNot pageCabinet AndAlso GridIds(w.Frm).Contains(strHit))
            Dim r As Drawing.Rectangle = w.Frm.trvExplorer.FindNodeByFieldValue("PATH", w.CabinetId).Bounds
            Click(w.Frm.trvExplorer, New Drawing.Point(r.X + 5, r.Y + r.Height \ 2))
            Assert.Same(pageCabinet, w.Frm.tcmain.SelectedTabPage)
            Assert.Contains(strOther, GridIds(w.Frm))
        End Using
    End Sub

    <Fact>
    Public Sub ADocumentFoundInsideItsContentIsPreviewedWithTheWordMarked()
        Using w As New MainBWindow("Inside file")
            Dim strWord As String = "lh" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("keeper.txt", Text.Encoding.ASCII.GetBytes("The " & strWord & " keeper wrote a memo."))
            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
            Dim names As String() = {"DocsLocation", "Server", "DBpwd", "ContentsIndex"}
            Dim saved As Object() = names.Select(Function(n) key.GetValue(n)).ToArray
            Try
                IndexingService.Index(key, strHit)
                AdvancedSearch(w, strWord, True, strHit)
                Dim text As RichTextBox = FieldOf(Of RichTextBox)(w.Frm.DvDocViewer, "richEdit")
                text.Select(text.Text.IndexOf(strWord), strWord.Length)
                Assert.Equal(Drawing.Color.Red.ToArgb, text.SelectionColor.ToArgb)
                Assert.Equal(strHit & " marked", FullScreen(w, strWord))
            Finally
                For i As Integer = 0 To names.Length - 1
                    If saved(i) Is Nothing Then key.DeleteValue(names(i), False) Else key.SetValue(names(i), saved(i))
                Next
            End Try
        End Using
    End Sub

    ''' <summary>The indexing service (015) as the Service Control Manager runs it, on the test database, its index under a store of its own (the server's DocsLocation).</summary>
    Private Class IndexingService
        Inherits Global.ValreZa.ValreZa

        ''' <summary>Runs the service until the document is indexed (the rows other tests left waiting count as indexed).</summary>
        Friend Shared Sub Index(ByVal key As RegistryKey, ByVal strFileId As String)
            Exec("UPDATE CONTAINER SET INDEXFLG = 'Y' WHERE FILEID <> @I", "I", strFileId)
            Exec("UPDATE FOLDERSTRUCTURE SET INDEXFLG = 'Y'")
            Exec("UPDATE FILEVERSION SET INDEXFLG = 'Y'")
            key.SetValue("DocsLocation", IO.Path.Combine(IO.Path.GetTempPath(), "store-" & Guid.NewGuid.ToString("N")) & "/")
            key.SetValue("Server", "127.0.0.1")
            key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
            key.SetValue("ContentsIndex", "True")
            Dim service As New IndexingService
            service.OnStart(New String() {})
            service.objDB = New DBOperation.clsDBOperation("Server=127.0.0.1;Database=" & Db & ";User=SYSDBA;Password=" & Pwd)
            MainBWindow.WaitFor(Function() Scalar("SELECT INDEXFLG FROM CONTAINER WHERE FILEID = @I", "I", strFileId) = "Y", 60)
            service.OnStop()
        End Sub
    End Class

    <Fact>
    Public Sub ClickingTwoDocumentsInTurnPreviewsEachAndFullScreenShowsTheSelected()
        Using w As New MainBWindow("Preview follows")
            Dim ids As String() = {w.AddDocument("notes.txt", Text.Encoding.ASCII.GetBytes("notes of the day")), w.AddDocument("memo.txt", Text.Encoding.ASCII.GetBytes("memo of the week"))}
            w.ShowCabinet(2)
            Dim view As DevExpress.XtraGrid.Views.Base.ColumnView = w.Frm.gvActiveView
            For Each strId As String In ids
                Dim r As Drawing.Rectangle = view.GridControl.GetCellDisplayRectangle(view.Columns("NAME").Index, view.LocateByValue("ID", strId), False)
                Click(view.GridControl, New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
                Assert.Equal(strId, w.Frm.DvDocViewer.FileID)
            Next
            Assert.Equal(ids(1), FullScreen(w, "memo"))
        End Using
    End Sub
End Class
