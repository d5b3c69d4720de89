Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' The main window after a search and its preview: the cabinet chosen after a search shows
' its own bar, panels and tool bar, and its grid is the one the commands work on; a document found
' inside its content is previewed with the searched word marked, also in Full Screen; the preview
' follows the row clicked. Any word and All words as their captions say; a quick search's
' word marked; a PDF's word marked, also in Full Screen. Search lists laid out as the tree's fill lays
' out its list, their selection counted, the drop zone back in Explorer.
Public Class MainTests_J_SearchPreview

    Private Shared Function GridIds(ByVal frm As ZenriMex.frmMain) As List(Of String)
        Return Enumerable.Range(0, frm.gvActiveView.RowCount).Select(Function(i) CStr(frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim).ToList
    End Function

    ''' <summary>The Advanced Search dialog (the tool bar's Advanced Search) run for the words, in names or inside the files (the option with that caption chosen).</summary>
    Private Shared Sub AdvancedSearch(ByVal w As MainBWindow, ByVal strWord As String, ByVal blnInsideFile As Boolean, ByVal strHit As String, Optional ByVal strMatch As String = Nothing)
        OnDialog("frmSearch") = Sub(f)
                                    Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                    frm.mruSearchText.Text = strWord
                                    frm.cbkFileName.Checked = Not blnInsideFile
                                    frm.cbkInsideFile.Checked = blnInsideFile
                                    If strMatch IsNot Nothing Then Inside(Of RadioButton)(frm.rdoOption).Single(Function(b) b.Text = strMatch).PerformClick()
                                    frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                End Sub
        w.Frm.tbtnAdvSearch.PerformClick()
        MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso (strHit Is Nothing OrElse If(w.Frm.DvDocViewer.FileID, w.Frm.DvPDFViewer1.FileID) = strHit), 20)
    End Sub

    ''' <summary>The tool bar's search box: the text typed and its search button pressed.</summary>
    Private Shared Sub QuickSearch(ByVal w As MainBWindow, ByVal strText As String)
        w.Frm.tbtnSearchMain.EditValue = strText
        GetType(ZenriMex.frmMain).GetMethod("repmruSearch_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.Frm, {Nothing, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(w.Frm.repmruSearch.Buttons(0))})
    End Sub

    ''' <summary>The left of the mark (yellow over the white page) on the first page the PDF viewer shows; -1 without one.</summary>
    Private Shared Function PdfMarkLeft(ByVal viewer As DVDevPDFViewer.PDFViewer) As Integer
        Dim page As Drawing.Bitmap = CType(FieldOf(Of List(Of Drawing.Image))(FieldOf(Of dvDocViewer.dvDocViewer)(viewer, "_viewer"), "pages")(0), Drawing.Bitmap)
        For x As Integer = 0 To page.Width - 1
            For y As Integer = 0 To page.Height - 1
                Dim c As Drawing.Color = page.GetPixel(x, y)
                If c.R > 200 AndAlso c.G > 200 AndAlso c.B < 200 Then Return x
            Next
        Next
        Return -1
    End Function

    ''' <summary>A left click where the control draws that point.</summary>
    Private Shared Sub Click(ByVal ctl As Control, ByVal pt As Drawing.Point)
        For Each strHandler As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A click on the document's row in the grid (the middle of its shown part).</summary>
    Private Shared Sub ClickRow(ByVal w As MainBWindow, ByVal strId As String)
        Dim view As DevExpress.XtraGrid.Views.Base.ColumnView = w.Frm.gvActiveView
        Dim r As Drawing.Rectangle = view.GridControl.GetRowDisplayRectangle(view.LocateByValue("ID", strId), False)
        Click(view.GridControl, New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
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
            QuickSearch(w, strWord)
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
            WithIndex(Sub()
                Dim text As RichTextBox = FieldOf(Of RichTextBox)(w.Frm.DvDocViewer, "richEdit")
                ' the tool bar's quick search marks its word too (in the row clicked)
                QuickSearch(w, strWord)
                MainBWindow.WaitFor(Function() GridIds(w.Frm).Contains(strHit))
                ClickRow(w, strHit)
                text.Select(text.Text.IndexOf(strWord), strWord.Length)
                Assert.Equal(Drawing.Color.Red.ToArgb, text.SelectionColor.ToArgb)
                AdvancedSearch(w, strWord, True, strHit)
                text.Select(text.Text.IndexOf(strWord), strWord.Length)
                Assert.Equal(Drawing.Color.Red.ToArgb, text.SelectionColor.ToArgb)
                Assert.Equal(strHit & " marked", FullScreen(w, strWord))
            End Sub, strHit)
        End Using
    End Sub

    <Fact>
    Public Sub AnyWordFindsEitherDocumentAllWordsNeither()
        Using w As New MainBWindow("Any all")
            Dim strA As String = "bw" & Guid.NewGuid.ToString("N").Substring(0, 8), strB As String = "ma" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim ids As String() = {w.AddDocument("pier.txt", Text.Encoding.ASCII.GetBytes("The " & strA & " holds.")), w.AddDocument("boats.txt", Text.Encoding.ASCII.GetBytes("The " & strB & " is full."))}
            WithIndex(Sub()
                AdvancedSearch(w, strA & " " & strB, True, ids(0), "Any word")
                Assert.Equal(ids.OrderBy(Function(s) s), GridIds(w.Frm).OrderBy(Function(s) s))
                AdvancedSearch(w, strA & " " & strB, True, Nothing, "All words")
                Assert.Empty(GridIds(w.Frm))
                ' Search Options > Columns..., All words and Save; reopened it shows All words, and its search finds neither
                Try
                    Dim strShown As String = Nothing
                    OnDialog("XtraForm") = Later(Sub(f)
                                                     Dim ctl As ZenriMex.SearchinTab = Inside(Of ZenriMex.SearchinTab)(f).Single
                                                     Dim columns As Button = ButtonOf(f, "Columns...")
                                                     OnDialog("frmSearchOptions") = Later(Sub(o)
                                                                                              Inside(Of RadioButton)(CType(o, ZenriMex.frmSearchOptions).rdoOptionMatch).Single(Function(b) b.Text = "All words").PerformClick()
                                                                                              CType(o, ZenriMex.frmSearchOptions).btnSave.PerformClick()
                                                                                          End Sub)
                                                     columns.PerformClick()
                                                     OnDialog("frmSearchOptions") = Later(Sub(o)
                                                                                              strShown = CType(o, ZenriMex.frmSearchOptions).rdoOptionMatch.Text
                                                                                              o.Close()
                                                                                          End Sub)
                                                     columns.PerformClick()
                                                     ' typed: the button follows the text as it stood before each change
                                                     ctl.txtSearch.Text = strA
                                                     ctl.txtSearch.Text = strA & " " & strB
                                                     ctl.btnSearch.PerformClick()
                                                 End Sub)
                    w.Frm.tbtnSearchOptions.PerformClick()
                    MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>", 20)
                    Assert.Equal("All words", strShown)
                    Assert.Empty(GridIds(w.Frm))
                Finally
                    Exec("UPDATE SAVESEARCH SET CONDFLG = 0 WHERE SSNO = 'UR0001'")
                End Try
            End Sub, ids)
        End Using
    End Sub

    <Fact>
    Public Sub APdfFoundInsideItsContentIsPreviewedWithTheWordMarkedAlsoInFullScreen()
        Using w As New MainBWindow("Inside PDF")
            Dim strWord As String = "tw" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim pdf As Byte() = IO.File.ReadAllBytes(NewPdf("Page " & strWord & " of the chart"))
            Dim strHit As String = w.AddDocument("chart.pdf", pdf)
            ' the mark starts where PDFium puts the word's first character (after "Page ")
            Dim intLeft As Integer
            Using doc As Docnet.Core.Readers.IDocReader = Docnet.Core.DocLib.Instance.GetDocReader(pdf, New Docnet.Core.Models.PageDimensions(1.0)), page As Docnet.Core.Readers.IPageReader = doc.GetPageReader(0)
                intLeft = page.GetCharacters().ElementAt(5).Box.Left
            End Using
            WithIndex(Sub()
                AdvancedSearch(w, strWord, True, strHit)
                Assert.Equal(intLeft, PdfMarkLeft(w.Frm.DvPDFViewer1))
                ' the PDF viewer's Full Screen: the PDF in the preview window, its word marked there too
                Dim strShown As String = Nothing
                OnDialog("frmPreview") = Later(Sub(f)
                                                   Dim viewer As DVDevPDFViewer.PDFViewer = CType(f, ZenriMex.frmPreview).DvPDFViewer1
                                                   strShown = viewer.FileID & " " & PdfMarkLeft(viewer)
                                                   f.Close()
                                               End Sub)
                FieldOf(Of DevExpress.XtraBars.BarButtonItem)(FieldOf(Of dvDocViewer.dvDocViewer)(w.Frm.DvPDFViewer1, "_viewer"), "btnFullScreen").PerformClick()
                Assert.Equal(strHit & " " & intLeft, strShown)
            End Sub, strHit)
        End Using
    End Sub

    ''' <summary>Runs act once the documents are indexed, the index the server's (HKLM) settings name; the settings are put back after.</summary>
    Private Shared Sub WithIndex(ByVal act As Action, ByVal ParamArray strFileIds As String())
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim names As String() = {"DocsLocation", "Server", "DBpwd", "ContentsIndex"}
        Dim saved As Object() = names.Select(Function(n) key.GetValue(n)).ToArray
        Try
            IndexingService.Index(key, strFileIds)
            act()
        Finally
            For i As Integer = 0 To names.Length - 1
                If saved(i) Is Nothing Then key.DeleteValue(names(i), False) Else key.SetValue(names(i), saved(i))
            Next
        End Try
    End Sub

    ''' <summary>The indexing service (015) as the Service Control Manager runs it, on the test database, its index under a store of its own (the server's DocsLocation).</summary>
    Private Class IndexingService
        Inherits Global.ValreZa.ValreZa

        ''' <summary>Runs the service until the documents (one or two) are indexed (the rows other tests left waiting count as indexed).</summary>
        Friend Shared Sub Index(ByVal key As RegistryKey, ByVal ParamArray strFileIds As String())
            Exec("UPDATE CONTAINER SET INDEXFLG = 'Y' WHERE FILEID <> @I AND FILEID <> @J", "I", strFileIds(0), "J", strFileIds.Last)
            Exec("UPDATE FOLDERSTRUCTURE SET INDEXFLG = 'Y'")
            Exec("UPDATE FILEVERSION SET INDEXFLG = 'Y'")
            key.SetValue("DocsLocation", IO.Path.Combine(IO.Path.GetTempPath(), "store-" & Guid.NewGuid.ToString("N")) & "/")
            key.SetValue("Server", "127.0.0.1")
            key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
            key.SetValue("ContentsIndex", "True")
            Dim service As New IndexingService
            service.OnStart(New String() {})
            service.objDB = New DBOperation.clsDBOperation("Server=127.0.0.1;Database=" & Db & ";User=SYSDBA;Password=" & Pwd)
            MainBWindow.WaitFor(Function() strFileIds.All(Function(id) Scalar("SELECT INDEXFLG FROM CONTAINER WHERE FILEID = @I", "I", id) = "Y"), 60)
            service.OnStop()
        End Sub
    End Class

    ''' <summary>
    ''' An Advanced Search's list and a Search Options search's list hide the inner columns
    ''' (MW, FOLDER, ROWNO) as the tree's fill does; the status bar counts the one-row result's
    ''' selection (both rows of the list before were selected); the cabinet's tab chosen after it
    ''' shows the drop zone again (a profile files by location).
    ''' </summary>
    <Fact>
    Public Sub SearchListsHideTheInnerColumnsCountTheirSelectionAndExplorerShowsTheDropZoneAgain()
        Start()
        Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT) SELECT COALESCE(MAX(MAPID), 0) + 1, 'PF0001', 'BASLOC', 'FD' FROM PROFILEPROPMAPPING")
        Dim intMap As Integer = CInt(Scalar("SELECT MAX(MAPID) FROM PROFILEPROPMAPPING"))
        Try
            Using w As New MainBWindow("Search columns")
                Dim strWord As String = "Kc" & Guid.NewGuid.ToString("N").Substring(0, 8)
                Dim strHit As String = w.AddDocument(strWord & "a.txt", Text.Encoding.ASCII.GetBytes("one"))
                w.AddDocument(strWord & "b.txt", Text.Encoding.ASCII.GetBytes("two"))
                w.ShowCabinet(2)
                Dim pageCabinet As DevExpress.XtraTab.XtraTabPage = w.Frm.tcmain.SelectedTabPage
                Assert.True(w.Frm.pnldropzone.Visible)
                Dim InnerShown As Func(Of String()) = Function() {"MW", "FOLDER", "ROWNO"}.Where(Function(c) w.Frm.gvActiveView.Columns(c).Visible).ToArray
                AdvancedSearch(w, strWord, False, Nothing)
                MainBWindow.WaitFor(Function() GridIds(w.Frm).Count = 2)
                Assert.Empty(InnerShown())
                ' both rows selected (Edit > Select All), then Search Options' search for one of them
                w.Frm.mnuSelectAll.PerformClick()
                OnDialog("XtraForm") = Later(Sub(f)
                                                 Dim ctl As ZenriMex.SearchinTab = Inside(Of ZenriMex.SearchinTab)(f).Single
                                                 ' typed: the button follows the text as it stood before each change
                                                 ctl.txtSearch.Text = strWord
                                                 ctl.txtSearch.Text = strWord & "a"
                                                 ctl.btnSearch.PerformClick()
                                             End Sub)
                w.Frm.tbtnSearchOptions.PerformClick()
                MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso GridIds(w.Frm).SequenceEqual({strHit}), 20)
                Assert.Equal({strHit}, GridIds(w.Frm))
                Assert.Empty(InnerShown())
                Assert.Equal(w.Frm.gvActiveView.SelectedRowsCount & " object(s) selected", w.Frm.BarStaticLeftPane.Caption)
                Assert.Equal("1 object(s) selected", w.Frm.BarStaticLeftPane.Caption)
                ' back in Explorer: the cabinet's tab
                w.Frm.tcmain.SelectedTabPage = pageCabinet
                Assert.True(w.Frm.pnldropzone.Visible)
            End Using
        Finally
            Exec("DELETE FROM PROFILEPROPMAPPING WHERE MAPID = @M", "M", intMap)
        End Try
    End Sub

    <Fact>
    Public Sub ClickingTwoDocumentsInTurnPreviewsEachAndFullScreenShowsTheSelected()
        Using w As New MainBWindow("Preview follows")
            Dim ids As String() = {w.AddDocument("notes.txt", Text.Encoding.ASCII.GetBytes("notes of the day")), w.AddDocument("memo.txt", Text.Encoding.ASCII.GetBytes("memo of the week"))}
            w.ShowCabinet(2)
            For Each strId As String In ids
                ClickRow(w, strId)
                Assert.Equal(strId, w.Frm.DvDocViewer.FileID)
            Next
            Assert.Equal(ids(1), FullScreen(w, "memo"))
        End Using
    End Sub
End Class
