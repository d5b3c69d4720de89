Imports System.Windows.Forms
Imports Xunit

' The main window's searches: the quick search box of the tool bar lists the vault's
' documents whose name holds the text in the search tab, and so does Advanced Search; Save Search
' of the After Search panel stores the advanced search, and a double click on it in the
' saved searches runs it again. Its Date finds by the days or the dates chosen. Refine Search and
' Save Search take the search of the tab chosen. A user's saved search takes none of the numbers
' kept for the program's own (SS0001, SS0005), and one added to Favourites has its button there.
Public Class MainTests_B_Search
    ''' <summary>The search box's search button pressed (its handler as the box's editor raises it) with that text.</summary>
    Friend Shared Sub QuickSearch(ByVal frm As ZenriMex.frmMain, ByVal strText As String)
        frm.tbtnSearchMain.EditValue = strText
        GetType(ZenriMex.frmMain).GetMethod("repmruSearch_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(frm, New Object() {Nothing, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(frm.repmruSearch.Buttons(0))})
    End Sub

    Friend Shared Function GridIds(ByVal frm As ZenriMex.frmMain) As List(Of String)
        Dim ids As New List(Of String)
        For i As Integer = 0 To frm.gvActiveView.RowCount - 1
            ids.Add(CStr(frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim)
        Next
        Return ids
    End Function

    ''' <summary>Advanced Search for the word in file names, then Save Search of its tab under the name (the criteria shown first or not); the saved search's number.</summary>
    Private Shared Function SearchAndSave(ByVal w As MainBWindow, ByVal strWord As String, ByVal strHit As String, ByVal strName As String, ByVal blnShowCriteria As Boolean) As String
        OnDialog("frmSearch") = Sub(f)
                                    Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                    frm.mruSearchText.Text = strWord
                                    frm.cbkFileName.Checked = True
                                    frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                End Sub
        w.Frm.mnuSearch.PerformClick()
        MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strHit) AndAlso w.Frm.tcmain.SelectedTabPage.Text = strWord, 20)
        OnDialog("frmSaveSearch") = Later(Sub(f)
                                              Dim frm As ZenriMex.frmSaveSearch = CType(f, ZenriMex.frmSaveSearch)
                                              frm.tbxSavesearch.Text = strName
                                              frm.chkShowCriteria.Checked = blnShowCriteria
                                              frm.btnOK.PerformClick()
                                          End Sub)
        w.Frm.cmdSaveSearch.PerformClick()
        Return Scalar("SELECT SSNO FROM SAVESEARCH WHERE SSNAME = @N", "N", strName).Trim
    End Function

    ''' <summary>The saved search's node of the search tree focused, as a click on it does.</summary>
    Private Shared Sub FocusSavedSearch(ByVal w As MainBWindow, ByVal strNo As String)
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In w.Frm.trvSearch.Nodes(0).Nodes
            If CStr(n.Tag) = strNo Then w.Frm.trvSearch.SetFocusedNode(n)
        Next
        Assert.Equal(strNo, CStr(w.Frm.trvSearch.FocusedNode.Tag))
    End Sub

    <Fact>
    Public Sub QuickSearchListsTheDocumentsWhoseNameHoldsTheText()
        Using w As New MainBWindow("Search")
            Dim strWord As String = "Zq" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("Invoice " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("invoice")))
            Dim strOther As String = w.AddDocument(Unique("Letter") & ".pdf", IO.File.ReadAllBytes(NewPdf("letter")))
            QuickSearch(w.Frm, strWord)
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso w.Frm.gvActiveView.RowCount > 0)

            Assert.Equal("<Search>", CStr(w.Frm.tcmain.SelectedTabPage.Tag))
            Dim ids As List(Of String) = GridIds(w.Frm)
            Assert.Contains(strHit, ids)
            Assert.DoesNotContain(strOther, ids)
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedSearchIsSavedAndRunsAgainFromTheSearchTree()
        Using w As New MainBWindow("Saved search")
            Dim strWord As String = "Zs" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("Report " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("report")))
            ' Advanced Search: the search dialog's search in file names
            OnDialog("frmSearch") = Sub(f)
                                        Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                        frm.mruSearchText.Text = strWord
                                        frm.cbkFileName.Checked = True
                                        frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                    End Sub
            w.Frm.mnuSearch.PerformClick()
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strHit), 20)
            Assert.Contains(strHit, GridIds(w.Frm))

            Dim strName As String = Unique("My reports")
            OnDialog("frmSaveSearch") = Later(Sub(f)
                                            Dim frm As ZenriMex.frmSaveSearch = CType(f, ZenriMex.frmSaveSearch)
                                            frm.btnOK.PerformClick()
                                            frm.tbxSavesearch.Text = strName
                                            frm.btnOK.PerformClick()
                                            If f.Visible Then f.Close()
                                        End Sub)
            ' Save Search of the After Search panel, drawn inside the panel's shown part
            Dim ptSave As Drawing.Point = w.Frm.cmdSaveSearch.PointToScreen(New Drawing.Point(w.Frm.cmdSaveSearch.Width \ 2, w.Frm.cmdSaveSearch.Height \ 2))
            Assert.True(w.Frm.pnlsearchBottom.RectangleToScreen(w.Frm.pnlsearchBottom.ClientRectangle).Contains(ptSave), "Save Search lies outside the After Search panel")
            w.Frm.cmdSaveSearch.PerformClick()
            ' OK with no name yet asked for a name
            Assert.Equal("Please enter a name.", Messages.First)
            Dim strNo As String = Scalar("SELECT SSNO FROM SAVESEARCH WHERE SSNAME = @N", "N", strName).Trim
            Assert.StartsWith("SS", strNo)
            Assert.Equal("UR0001", Scalar("SELECT SOWNER FROM SAVESEARCH WHERE SSNO = @N", "N", strNo).Trim)

            ' back to the cabinet, then the saved search's node double-clicked
            w.ShowCabinet(1)
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In w.Frm.trvSearch.Nodes(0).Nodes
                If CStr(n.Tag) = strNo Then node = n
            Next
            Assert.NotNull(node)
            w.Frm.trvSearch.SetFocusedNode(node)
            GetType(ZenriMex.frmMain).GetMethod("trvSearch_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(w.Frm, New Object() {w.Frm.trvSearch, EventArgs.Empty})
            ' (till the search is over: one still running would fill the next test's window)
            MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strHit))
            Assert.Equal("<Search>", CStr(w.Frm.tcmain.SelectedTabPage.Tag))
            Assert.Contains(strHit, GridIds(w.Frm))
        End Using
    End Sub
    <Fact>
    Public Sub AdvancedSearchByDateTakesTheChosenDaysOrDates()
        Using w As New MainBWindow("Search dates")
            Dim strWord As String = "Zd" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strNew As String = w.AddDocument("Memo " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("memo")))
            Dim strOld As String = w.AddDocument("Memo " & strWord & " old.pdf", IO.File.ReadAllBytes(NewPdf("memo")))
            ' (the dates left as they open, today, would find neither)
            Exec("UPDATE CONTAINER SET FILECREATEDDATE = @D WHERE FILEID = @I", "D", Date.Now.AddDays(-2), "I", strNew)
            Exec("UPDATE CONTAINER SET FILECREATEDDATE = @D WHERE FILEID = @I", "D", Date.Now.AddDays(-10), "I", strOld)
            ' Advanced Search: the name and Date ticked, "In the last" clicked (3 days), then for the second search also
            ' "From" clicked back (12 to 8 days ago)
            Dim Search = Sub(blnFrom As Boolean, strFound As String)
                             OnDialog("frmSearch") = Sub(f)
                                                         Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                                         frm.mruSearchText.Text = strWord
                                                         frm.cbkFileName.Checked = True
                                                         frm.cbkDate.Checked = True
                                                         frm.rdoDays.Controls(0).Controls.OfType(Of RadioButton).Single.PerformClick()
                                                         frm.spnDays.Value = 3
                                                         If blnFrom Then
                                                             frm.rdoDate.Controls(0).Controls.OfType(Of RadioButton).Single.PerformClick()
                                                             frm.dtpFrom.EditValue = Today.AddDays(-12)
                                                             frm.dtpThrough.EditValue = Today.AddDays(-8)
                                                         End If
                                                         frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                                     End Sub
                             w.Frm.mnuSearch.PerformClick()
                             MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strFound), 20)
                         End Sub
            Search(False, strNew)
            Assert.Contains(strNew, GridIds(w.Frm))
            Assert.DoesNotContain(strOld, GridIds(w.Frm))
            Search(True, strOld)
            Assert.Contains(strOld, GridIds(w.Frm))
            Assert.DoesNotContain(strNew, GridIds(w.Frm))
        End Using
    End Sub

    <Fact>
    Public Sub RefineTheSearchOfTheResultCountListsTheNarrowerSearch()
        Using w As New MainBWindow("Refine count")
            ' more documents than the result count (500): 510 named <word>001 ... <word>510
            Dim strWord As String = "Zn" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strIds As String = ("ZN" & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, 7)
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, FILECREATEDDATE, FILEMODIFIEDDATE, SECURITYID, FILESIZE, VERSIONS) " &
                 "WITH RECURSIVE N (I) AS (SELECT 1 FROM RDB$DATABASE UNION ALL SELECT I + 1 FROM N WHERE I < 510) " &
                 "SELECT CAST(@ID AS VARCHAR(7)) || LPAD(I, 3, '0'), @W || LPAD(I, 3, '0'), FOLDERID, 'UR0001', 0, 'N', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, SECURITYID, 1, 1 FROM N CROSS JOIN FOLDERSTRUCTURE WHERE FOLDERID = @FD",
                 "ID", strIds, "W", strWord, "FD", w.CabinetId)
            Try
                ' Advanced Search of the word, the result count's "Refine the search", the dialog's word made narrower, Search
                OnDialog("frmSearch") = Sub(f)
                                            CType(f, ZenriMex.frmSearch).mruSearchText.Text = strWord
                                            CType(f, ZenriMex.frmSearch).cbkFileName.Checked = True
                                            f.BeginInvoke(New Action(Sub() CType(f, ZenriMex.frmSearch).cmdSearch_Click(f, EventArgs.Empty)))
                                            OnDialog("frmSearch") = Sub(r)
                                                                        CType(r, ZenriMex.frmSearch).mruSearchText.Text = strWord & "00"
                                                                        r.BeginInvoke(New Action(Sub() CType(r, ZenriMex.frmSearch).cmdSearch_Click(r, EventArgs.Empty)))
                                                                    End Sub
                                        End Sub
                OnDialog("frmSearchResultConfm") = Sub(f) CType(f, ZenriMex.frmSearchResultConfm).btnRefine.PerformClick()
                w.Frm.mnuSearch.PerformClick()
                Dim narrower As List(Of String) = Enumerable.Range(1, 9).Select(Function(i) strWord & i.ToString("000")).ToList
                MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso Not OnDialog.ContainsKey("frmSearch") AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso w.Frm.gvActiveView.RowCount = 9, 20)
                Assert.Equal(narrower, Enumerable.Range(0, w.Frm.gvActiveView.RowCount).Select(Function(i) CStr(w.Frm.gvActiveView.GetRowCellValue(i, "NAME"))).OrderBy(Function(s) s).ToList)
                Assert.True(w.Frm.barFile.Enabled)
            Finally
                Exec("DELETE FROM CONTAINER WHERE FOLDERID = @FD", "FD", w.CabinetId)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RefineAndSaveSearchTakeTheSearchOfTheTabChosen()
        Using w As New MainBWindow("Refine")
            Dim words() As String = {"Zr" & Guid.NewGuid.ToString("N").Substring(0, 8), "Zb" & Guid.NewGuid.ToString("N").Substring(0, 8)}
            Dim tabs As New List(Of DevExpress.XtraTab.XtraTabPage)
            ' two Advanced Searches, the second in the New Tab: the first word in the last 3 days, then the second word
            For Each strWord As String In words
                Dim strHit As String = w.AddDocument("Lease " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("lease")))
                OnDialog("frmSearch") = Sub(f)
                                            Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                            frm.mruSearchText.Text = strWord
                                            frm.cbkFileName.Checked = True
                                            If tabs.Count = 0 Then
                                                frm.cbkDate.Checked = True
                                                frm.rdoDays.Controls(0).Controls.OfType(Of RadioButton).Single.PerformClick()
                                                frm.spnDays.Value = 3
                                            End If
                                            frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                        End Sub
                w.Frm.mnuSearch.PerformClick()
                ' till the search has ended: its tab named after its word (set after its rows are listed)
                MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strHit) AndAlso w.Frm.tcmain.SelectedTabPage.Text = strWord, 20)
                tabs.Add(w.Frm.tcmain.SelectedTabPage)
                w.Frm.tcmain.SelectedTabPage = w.Frm.tcmain.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).Last(Function(p) CStr(p.Tag) = "<New Tab>")
            Next
            ' Refine Search shows the chosen tab's search (closed unchanged), Save Search stores it, also after another tab's Refine
            Dim shown As String = ""
            Dim Refine = Sub(page As DevExpress.XtraTab.XtraTabPage)
                             OnDialog("frmSearch") = Sub(f)
                                                         Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                                         shown = frm.mruSearchText.Text & "|" & frm.cbkDate.Checked & "|" & CInt(frm.spnDays.Value)
                                                         frm.cmdClose.PerformClick()
                                                     End Sub
                             w.Frm.tcmain.SelectedTabPage = page
                             w.Frm.cmdRefineSrch.PerformClick()
                         End Sub
            Refine(tabs(1))
            Assert.Equal(words(1) & "|False|0", shown)
            w.Frm.tcmain.SelectedTabPage = tabs(0)
            Dim strName As String = Unique("Recent leases")
            OnDialog("frmSaveSearch") = Later(Sub(f)
                                                  CType(f, ZenriMex.frmSaveSearch).tbxSavesearch.Text = strName
                                                  CType(f, ZenriMex.frmSaveSearch).btnOK.PerformClick()
                                              End Sub)
            w.Frm.cmdSaveSearch.PerformClick()
            Assert.Equal(words(0) & "|3", Scalar("SELECT TRIM(SEARCHTEXT) || '|' || DAYS FROM SAVESEARCH WHERE SSNAME = @N", "N", strName))
            Refine(tabs(0))
            Assert.Equal(words(0) & "|True|3", shown)
        End Using
    End Sub

    <Fact>
    Public Sub TheFirstSavedSearchShowsItsCriteriaAndIsDeletedFromTheTreesMenu()
        Using w As New MainBWindow("First saved")
            Exec("DELETE FROM SAVESEARCHPROFILE WHERE SSNO STARTING WITH 'SS'")
            Exec("DELETE FROM SAVESEARCH WHERE SSNO STARTING WITH 'SS'")
            Dim strWord As String = "Zf" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strNo As String = SearchAndSave(w, strWord, w.AddDocument("Deed " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("deed"))), Unique("First deeds"), True)
            ' a double click on it opens its criteria
            Dim shown As String = Nothing
            OnDialog("frmSearch") = Sub(f)
                                        shown = CType(f, ZenriMex.frmSearch).mruSearchText.Text
                                        CType(f, ZenriMex.frmSearch).cmdClose.PerformClick()
                                    End Sub
            FocusSavedSearch(w, strNo)
            GetType(ZenriMex.frmMain).GetMethod("trvSearch_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.Frm, New Object() {w.Frm.trvSearch, EventArgs.Empty})
            Assert.Equal(strWord, shown)
            ' a right click on it: its menu's Delete, confirmed
            GetType(ZenriMex.frmMain).GetMethod("trvSearch_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(w.Frm, New Object() {w.Frm.trvSearch, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            Assert.True(w.Frm.popupSaveSearchDelete.Enabled)
            Answers.Enqueue(DialogResult.Yes)
            w.Frm.popupSaveSearchDelete.PerformClick()
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SAVESEARCH WHERE SSNO = @N", "N", strNo))
        End Using
    End Sub

    <Fact>
    Public Sub ASavedSearchInFavouritesHasItsNamedButtonAlsoInAWindowStartedAfresh()
        Dim strWord As String = "Zv" & Guid.NewGuid.ToString("N").Substring(0, 8), strName As String = Unique("Fav deeds")
        Dim strHit As String = Nothing, strNo As String = Nothing
        Dim Button = Function(w As MainBWindow) w.Frm.toolFavBar.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Select(Function(l) l.Item).SingleOrDefault(Function(i) CStr(i.Tag) = strNo)
        Using w As New MainBWindow("Fav search")
            strHit = w.AddDocument("Deed " & strWord & ".pdf", IO.File.ReadAllBytes(NewPdf("deed")))
            strNo = SearchAndSave(w, strWord, strHit, strName, False)
            ' the search tree's Add to Favourites on it
            FocusSavedSearch(w, strNo)
            w.Frm.popAddToFav_Tree.PerformClick()
            Assert.Equal(strName, Button(w).Caption)
        End Using
        Using w As New MainBWindow("Fav search again")
            ' the button of the window started afresh runs the search, the search tree not yet clicked
            Button(w).PerformClick()
            MainBWindow.WaitFor(Function() ZenriMex.MainModule.blnSearchThread AndAlso CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strHit), 20)
            Assert.Contains(strHit, GridIds(w.Frm))
        End Using
    End Sub
End Class
