Imports System.Windows.Forms
Imports Xunit

' The main window's saved searches and searches: a saved search run from
' the search tree lists its documents in a search tab named after it, with its criteria as the
' tab's tip; Refine shows its criteria in the search dialog to be run anew; Edit saves the dialog's
' changed criteria over it; Delete takes it out of the database and the tree. After a quick search
' another tab can be chosen again. The profile search panel's date index picked "between" two dates
' lists only the documents whose date lies in that range, a date picked in the date index's own cell
' editor only the documents of that date, and a created date "in" the last days only the documents
' created since.
Public Class MainTests_E_Search
    Private Shared Function GridIds(ByVal frm As ZenriMex.frmMain) As List(Of String)
        Dim ids As New List(Of String)
        If frm.gvActiveView Is Nothing Then Return ids
        For i As Integer = 0 To frm.gvActiveView.RowCount - 1
            ids.Add(CStr(frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim)
        Next
        Return ids
    End Function

    ''' <summary>A saved search (as Save Search stores one) of the administrator: the words in document names.</summary>
    Private Shared Function SavedSearch(ByVal strName As String, ByVal strWord As String, ByVal strShowCriteria As String) As String
        ' numbered as Save Search numbers them (the next after the highest), clear of the built-in ones
        Dim strLast As String = Scalar("SELECT MAX(SSNO) FROM SAVESEARCH WHERE SSNO LIKE 'SS%' AND SSNO <> 'SS9999'").Trim
        Dim strNo As String = "SS" & Math.Max(If(strLast = "", 0, CInt(strLast.Substring(2))) + 1, 5001).ToString("0000")
        Exec("INSERT INTO SAVESEARCH (SSNO, SSNAME, CONDFLG, SFNAME, SDESC, SCONT, SVERSION, SNOTE, SPATH, SPROFILE, VERSION, SEARCHTEXT, SFOLDERFILE, SOWNER, SECURITY, TYPEOFSEARCH, SHOWCRITERIA, SRCH_IN_CURNT_FOLDER, ARCHIVED) " &
             "VALUES (@NO, @N, 0, 'Y', 'N', 'N', 'N', 'N', 'DV', '0', 0, @W, 1, 'UR0001', '1', '1', @SC, 0, 0)",
             "NO", strNo, "N", strName, "W", strWord, "SC", strShowCriteria)
        Return strNo
    End Function

    ''' <summary>The saved search's node of the search tree (read again first), focused as a click does it.</summary>
    Private Shared Sub FocusSavedSearch(ByVal w As MainBWindow, ByVal strNo As String)
        w.Frm.FillSaveSearchTree()
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In w.Frm.trvSearch.Nodes(0).Nodes
            If CStr(n.Tag) = strNo Then node = n
        Next
        Assert.NotNull(node)
        w.Frm.trvSearch.SetFocusedNode(node)
    End Sub

    Private Shared Sub Invoke(ByVal w As MainBWindow, ByVal strHandler As String, ByVal ParamArray args() As Object)
        GetType(ZenriMex.frmMain).GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.Frm, args)
    End Sub

    <Fact>
    Public Sub SavedSearchRunsFromTheTreeInATabNamedAfterIt()
        Using w As New MainBWindow("Saved search run")
            Dim strWord As String = "Zr" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("Contract " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("contract"))
            Dim strOther As String = w.AddDocument(Unique("Memo") & ".txt", Text.Encoding.ASCII.GetBytes("memo"))
            Dim strName As String = Unique("Contracts")
            Dim strNo As String = SavedSearch(strName, strWord, "N")

            FocusSavedSearch(w, strNo)
            Invoke(w, "trvSearch_DoubleClick", w.Frm.trvSearch, EventArgs.Empty)
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(strHit) AndAlso w.Frm.tcmain.SelectedTabPage.Text = strName)

            Assert.Contains(strHit, GridIds(w.Frm))
            Assert.DoesNotContain(strOther, GridIds(w.Frm))
            Assert.Equal(strName, w.Frm.tcmain.SelectedTabPage.Text)
            Assert.Contains(strWord, w.Frm.tcmain.SelectedTabPage.Tooltip)
        End Using
    End Sub

    <Fact>
    Public Sub AfterAQuickSearchTheCabinetsTabCanBeChosenAgain()
        Using w As New MainBWindow("Quick search over")
            Dim strWord As String = "Zt" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strHit As String = w.AddDocument("Order " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("order"))
            w.Frm.tbtnSearchMain.EditValue = strWord
            Invoke(w, "repmruSearch_ButtonClick", Nothing, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(w.Frm.repmruSearch.Buttons(0)))
            ' the search reads the text of every stored document: slow once a run has stored many
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(strHit), 60)
            Assert.Contains(strHit, GridIds(w.Frm))
            Dim intSearch As Integer = w.Frm.tcmain.SelectedTabPageIndex

            ' the first tab clicked: the search is over, so the tab may be left
            w.Frm.tcmain.SelectedTabPageIndex = 0
            MainBWindow.WaitFor(Function() w.Frm.tcmain.SelectedTabPageIndex = 0, 2)
            Assert.NotEqual(intSearch, 0)
            Assert.Equal(0, w.Frm.tcmain.SelectedTabPageIndex)
            Assert.NotEqual("<Search>", CStr(w.Frm.tcmain.SelectedTabPage.Tag))
        End Using
    End Sub

    <Fact>
    Public Sub RefineShowsTheSavedCriteriaAndRunsTheChangedSearch()
        Using w As New MainBWindow("Saved search refine")
            Dim strWord As String = "Zf" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strNewWord As String = "Zg" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strOld As String = w.AddDocument("Offer " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("offer"))
            Dim strNew As String = w.AddDocument("Offer " & strNewWord & ".txt", Text.Encoding.ASCII.GetBytes("offer"))
            Dim strNo As String = SavedSearch(Unique("Offers"), strWord, "N")
            Dim strShown As String = Nothing, blnName As Boolean
            OnDialog("frmSearch") = Sub(f)
                                        Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                        strShown = frm.mruSearchText.Text
                                        blnName = frm.cbkFileName.Checked
                                        frm.mruSearchText.Text = strNewWord
                                        frm.BeginInvoke(New Action(Sub() frm.cmdSearch_Click(frm, EventArgs.Empty)))
                                    End Sub
            FocusSavedSearch(w, strNo)
            Invoke(w, "popupSaveSearchrefine_ItemClick", Nothing, Nothing)
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(strNew))

            Assert.Equal(strWord, strShown)
            Assert.True(blnName)
            Assert.Contains(strNew, GridIds(w.Frm))
            Assert.DoesNotContain(strOld, GridIds(w.Frm))
            ' the saved search itself stays as it was
            Assert.Equal(strWord, Scalar("SELECT SEARCHTEXT FROM SAVESEARCH WHERE SSNO = @N", "N", strNo).Trim)
        End Using
    End Sub

    <Fact>
    Public Sub EditSavesTheChangedCriteriaOverTheSavedSearch()
        Using w As New MainBWindow("Saved search edit")
            Dim strWord As String = "Ze" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strNewWord As String = "Zh" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strName As String = Unique("Orders")
            Dim strNo As String = SavedSearch(strName, strWord, "N")
            Dim intCount As Integer = CInt(Scalar("SELECT COUNT(*) FROM SAVESEARCH"))
            OnDialog("frmSearch") = Sub(f)
                                        Dim frm As ZenriMex.frmSearch = CType(f, ZenriMex.frmSearch)
                                        frm.mruSearchText.Text = strNewWord
                                        frm.BeginInvoke(New Action(Sub()
                                                                       frm.btnAdvSave.PerformClick()
                                                                       frm.Close()
                                                                   End Sub))
                                    End Sub
            FocusSavedSearch(w, strNo)
            Invoke(w, "popupsavesearchEdit_ItemClick", Nothing, Nothing)

            Assert.Equal(strNewWord, Scalar("SELECT SEARCHTEXT FROM SAVESEARCH WHERE SSNO = @N", "N", strNo).Trim)
            Assert.Equal(strName, Scalar("SELECT SSNAME FROM SAVESEARCH WHERE SSNO = @N", "N", strNo).Trim)
            Assert.Equal(intCount, CInt(Scalar("SELECT COUNT(*) FROM SAVESEARCH")))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTakesTheSavedSearchOutOfTheDatabaseAndTheTree()
        Using w As New MainBWindow("Saved search delete")
            Dim strNo As String = SavedSearch(Unique("Old letters"), "Zd" & Guid.NewGuid.ToString("N").Substring(0, 8), "N")
            FocusSavedSearch(w, strNo)
            Answers.Enqueue(DialogResult.Yes)
            Invoke(w, "popupSaveSearchDelete_ItemClick", Nothing, Nothing)

            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SAVESEARCH WHERE SSNO = @N", "N", strNo))
            Assert.DoesNotContain(strNo, w.Frm.trvSearch.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(n) CStr(n.Tag)))
        End Using
    End Sub

    ''' <summary>A profile (PFD + k) with one date index, Due (PRD + k), and a document of the window's cabinet per date (MM/dd/yyyy, as the index editor stores it).</summary>
    Private Shared Function DatedDocuments(ByVal w As MainBWindow, ByVal k As String, ByVal ParamArray dates() As String) As List(Of String)
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES (@P, 'Due', 'Date')", "P", "PRD" & k)
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@F, @N)", "F", "PFD" & k, "N", Unique("Bill"))
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES (@F, @P, 1)", "F", "PFD" & k, "P", "PRD" & k)
        Dim ids As New List(Of String)
        For Each strDate As String In dates
            Dim strId As String = w.AddDocument(Unique("bill") & ".txt", Text.Encoding.ASCII.GetBytes("bill"))
            Exec("UPDATE CONTAINER SET PROFID = @F WHERE FILEID = @I", "F", "PFD" & k, "I", strId)
            Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@I, @P, @V)", "I", strId, "P", "PRD" & k, "V", strDate)
            ids.Add(strId)
        Next
        Return ids
    End Function

    Private Shared Function Field(Of T)(ByVal frm As ZenriMex.frmProfileSearch, ByVal strName As String) As T
        ' a WithEvents field keeps its control under the name with an underscore
        Dim fi As Reflection.FieldInfo = GetType(ZenriMex.frmProfileSearch).GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fi Is Nothing Then fi = GetType(ZenriMex.frmProfileSearch).GetField("_" & strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return CType(fi.GetValue(frm), T)
    End Function

    <Fact>
    Public Sub ProfileSearchDateBetweenListsTheDocumentsInTheRangeOnly()
        Using w As New MainBWindow("Profile search dates")
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim ids As List(Of String) = DatedDocuments(w, k, "03/10/2026", "03/31/2026", "06/15/2026", "02/28/2026")
            Dim strError As String = Nothing
            OnDialog("frmProfileSearch") = Sub(f)
                                               Try
                                                   Dim frm As ZenriMex.frmProfileSearch = CType(f, ZenriMex.frmProfileSearch)
                                                   frm.lkpProfile.EditValue = "PFD" & k
                                                   ' the date picker of the Due index: Between 03/01/2026 and 03/31/2026, closed
                                                   frm.gvProfile.FocusedRowHandle = 0
                                                   Field(Of DevExpress.XtraEditors.LookUpEdit)(frm, "lkpdatecriteria").EditValue = "BETWEEN"
                                                   Field(Of DevExpress.XtraEditors.DateEdit)(frm, "dt_From").EditValue = New Date(2026, 3, 1)
                                                   Field(Of DevExpress.XtraEditors.DateEdit)(frm, "dt_TO").EditValue = New Date(2026, 3, 31)
                                                   GetType(ZenriMex.frmProfileSearch).GetMethod("reppopContainerDate_Closed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                       Invoke(frm, New Object() {Nothing, New DevExpress.XtraEditors.Controls.ClosedEventArgs(DevExpress.XtraEditors.PopupForm.PopupCloseMode.Normal)})
                                                   frm.btnSearch.PerformClick()
                                               Catch ex As Exception
                                                   strError = ex.ToString
                                               End Try
                                               If f.Visible Then f.Close()
                                           End Sub
            w.Frm.tbtnProfileSearchs.PerformClick()
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(ids(0)), 20)

            Assert.Null(strError)
            Dim found As List(Of String) = GridIds(w.Frm)
            Assert.Contains(ids(0), found)
            Assert.Contains(ids(1), found)
            Assert.DoesNotContain(ids(2), found)
            Assert.DoesNotContain(ids(3), found)
        End Using
    End Sub

    <Fact>
    Public Sub ProfileSearchCreatedInTheLastDaysListsTheNewerDocumentsOnly()
        Using w As New MainBWindow("Profile search created")
            Dim strWord As String = "Zc" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Dim strNew As String = w.AddDocument("Plan " & strWord & ".txt", Text.Encoding.ASCII.GetBytes("plan"))
            Dim strOld As String = w.AddDocument("Plan " & strWord & " draft.txt", Text.Encoding.ASCII.GetBytes("plan"))
            Exec("UPDATE CONTAINER SET FILECREATEDDATE = @D WHERE FILEID = @I", "D", Date.Now.AddDays(-10), "I", strNew)
            Exec("UPDATE CONTAINER SET FILECREATEDDATE = @D WHERE FILEID = @I", "D", Date.Now.AddDays(-40), "I", strOld)
            Dim strError As String = Nothing
            OnDialog("frmProfileSearch") = Sub(f)
                                               Try
                                                   Dim frm As ZenriMex.frmProfileSearch = CType(f, ZenriMex.frmProfileSearch)
                                                   frm.gvContentSearch.SetRowCellValue(frm.gvContentSearch.LocateByValue("ID", "DV0001"), "VALUE", strWord)
                                                   ' the created date's picker: In the last 30 days, closed
                                                   frm.gvContentSearch.FocusedRowHandle = frm.gvContentSearch.LocateByValue("ID", "DV0005")
                                                   Field(Of DevExpress.XtraEditors.LookUpEdit)(frm, "lkpdatecriteria").EditValue = "IN"
                                                   Field(Of DevExpress.XtraEditors.SpinEdit)(frm, "spndate").Value = 30
                                                   GetType(ZenriMex.frmProfileSearch).GetMethod("reppopContainerDate_srch_Closed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                       Invoke(frm, New Object() {Nothing, New DevExpress.XtraEditors.Controls.ClosedEventArgs(DevExpress.XtraEditors.PopupForm.PopupCloseMode.Normal)})
                                                   frm.btnSearch.PerformClick()
                                               Catch ex As Exception
                                                   strError = ex.ToString
                                               End Try
                                               If f.Visible Then f.Close()
                                           End Sub
            w.Frm.tbtnProfileSearchs.PerformClick()
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(strNew), 20)

            Assert.Null(strError)
            Assert.Contains(strNew, GridIds(w.Frm))
            Assert.DoesNotContain(strOld, GridIds(w.Frm))
        End Using
    End Sub

    <Fact>
    Public Sub ProfileSearchDateCellPicksTheDateInItsOwnPicker()
        Using w As New MainBWindow("Profile search date cell")
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim ids As List(Of String) = DatedDocuments(w, k, "03/10/2026", "04/02/2026")
            Dim strError As String = Nothing, strEditor As String = Nothing, strCriteria As String = Nothing
            OnDialog("frmProfileSearch") = Sub(f)
                                               Try
                                                   Dim frm As ZenriMex.frmProfileSearch = CType(f, ZenriMex.frmProfileSearch)
                                                   frm.lkpProfile.EditValue = "PFD" & k
                                                   ' the Due value's cell edited: its drop-down button opens the date picker, = 03/10/2026, OK
                                                   frm.gvProfile.FocusedRowHandle = 0
                                                   frm.gvProfile.FocusedColumn = frm.gvProfile.Columns("PROPERTYVALUE")
                                                   frm.gvProfile.ShowEditor()
                                                   Dim edit As DevExpress.XtraEditors.PopupContainerEdit = CType(frm.gvProfile.ActiveEditor, DevExpress.XtraEditors.PopupContainerEdit)
                                                   strEditor = edit.GetType.Name
                                                   edit.PerformClick(edit.Properties.Buttons(0))
                                                   Field(Of DevExpress.XtraEditors.LookUpEdit)(frm, "lkpdatecriteria").EditValue = "="
                                                   ClickDay(Field(Of DevExpress.XtraEditors.DateEdit)(frm, "dtDateEdit"), New Date(2026, 3, 10))
                                                   Field(Of DevExpress.XtraEditors.SimpleButton)(frm, "btnDateOK").PerformClick()
                                                   strCriteria = CStr(frm.gvProfile.GetRowCellValue(0, "CRITERIA")) & " " & CStr(frm.gvProfile.GetRowCellValue(0, "PROPERTYVALUE1"))
                                                   frm.btnSearch.PerformClick()
                                               Catch ex As Exception
                                                   strError = ex.ToString
                                               End Try
                                               If f.Visible Then f.Close()
                                           End Sub
            w.Frm.tbtnProfileSearchs.PerformClick()
            MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso GridIds(w.Frm).Contains(ids(0)), 20)

            Assert.Null(strError)
            Assert.Equal("PopupContainerEdit", strEditor)
            Assert.Equal("= 03/10/2026", strCriteria)
            Assert.Contains(ids(0), GridIds(w.Frm))
            Assert.DoesNotContain(ids(1), GridIds(w.Frm))
        End Using
    End Sub

    ''' <summary>The date box's drop-down button pressed, its calendar turned to the day's month and the day clicked.</summary>
    Private Shared Sub ClickDay(ByVal edit As DevExpress.XtraEditors.DateEdit, ByVal dtDay As Date)
        edit.PerformClick(edit.Properties.Buttons(0))
        Dim cal As MonthCalendar = CType(CType(edit.PopupWindow.Items(0), ToolStripControlHost).Control, MonthCalendar)
        cal.SetDate(dtDay)
        For x As Integer = 0 To cal.Width - 1 Step 3
            For y As Integer = 0 To cal.Height - 1 Step 3
                If cal.HitTest(x, y).HitArea <> MonthCalendar.HitArea.Date OrElse cal.HitTest(x, y).Time <> dtDay Then Continue For
                For Each strHandler As String In {"OnMouseDown", "OnMouseUp"}
                    GetType(Control).GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cal, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                Next
                Application.DoEvents()
                Exit Sub
            Next
        Next
    End Sub
End Class
