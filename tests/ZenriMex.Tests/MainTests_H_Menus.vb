Imports DevExpress.XtraBars
Imports Xunit

' frmMain's jobs reached through its own menus: Archive and Reinstate of the tree's menu into the
' archive cabinet a fresh install has (Reinstate asks first and shows the folder back in place), the thumbnail column chosen under View >
' Customize, Append PDF, the skins of View > Item Theme, Export
' To of the tree's menu; and the enterprise items the basic edition hides there (compare
' on the Versions tab; the workflow menu); Tool > Address Book > Manage E-mails (who added each address);
' the workflow menu's step window, where a user whose ID is only part of a manager's is no manager.
Public Class MainTests_H_Menus

    ''' <summary>The entry the item shows in an open menu (in that menu, when one is given).</summary>
    Private Shared Function Entry(ByVal item As BarItem, Optional ByVal menu As ToolStrip = Nothing) As ToolStripMenuItem
        Dim shown As Reflection.FieldInfo = GetType(BarItemLink).GetField("Shown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return item.Links.SelectMany(Function(l) CType(shown.GetValue(l), IEnumerable(Of ToolStripItem))).OfType(Of ToolStripMenuItem).First(Function(t) menu Is Nothing OrElse t.Owner Is menu)
    End Function

    ''' <summary>The tree's menu opened on the tree's focused folder, and the item chosen in it.</summary>
    Private Shared Sub TreeMenu(ByVal frm As ZenriMex.frmMain, ByVal item As BarItem)
        frm.PopupTreeList.ShowPopup(frm.trvExplorer.PointToScreen(Drawing.Point.Empty))
        Try
            Entry(item, frm.PopupTreeList).PerformClick()
        Finally
            frm.PopupTreeList.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TreeArchiveMovesTheFolderIntoTheArchiveCabinetAndReinstateBringsItBack()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Archive"))
            Dim strOld As String = NewSubfolder(strCab, "Old letters")
            ShowFolder(frm, strCab & "\" & strOld)
            Answers.Enqueue(DialogResult.Yes)
            TreeMenu(frm, frm.popTreeArchive)
            Assert.Equal("FD99999998|" & strCab, Scalar("SELECT TRIM(F.FOLDERHEADER) || '|' || TRIM(A.ORIGINALFOLDERID) FROM FOLDERSTRUCTURE F JOIN ARCHIVEDFILEFOLDER A ON A.FFID = F.FOLDERID WHERE F.FOLDERID = @I", "I", strOld))
            ' the archive cabinet read again (the tree's Refresh), the folder chosen in it
            ShowFolder(frm, "FD99999998")
            TreeMenu(frm, frm.popRefreshTree)
            ShowFolder(frm, "FD99999998\" & strOld)
            Answers.Enqueue(DialogResult.Yes)
            TreeMenu(frm, frm.popTreeUnarchive)
            Assert.Equal(strCab & "|0", Scalar("SELECT TRIM(FOLDERHEADER) || '|' || (SELECT COUNT(*) FROM ARCHIVEDFILEFOLDER WHERE FFID = @I) FROM FOLDERSTRUCTURE WHERE FOLDERID = @I", "I", strOld))
            ' asked as the archive asks; the tree shows the folder back in its cabinet, no longer in the archive
            Assert.Equal(2, Messages.FindAll(Function(m) m = DVCommon.ModMain.Message("A332")).Count)
            Assert.Equal(strCab & "\" & strOld, CStr(frm.trvExplorer.FocusedNode("PATH")))
            Assert.Null(frm.trvExplorer.FindNodeByFieldValue("PATH", "FD99999998\" & strOld))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ThumbnailColumnChosenInCustomizeIsDrawnForFoldersAndDocuments()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Thumbs"))
            NewSubfolder(strCab, "Inner")
            NewDocument(strCab, Unique("note") & ".txt", "note")
            ShowFolder(frm, strCab)
            frm.popCustomizeGridBlank.PerformClick()
            Dim custom As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Text = "Customization")
            Dim list As CheckedListBox = custom.Controls.OfType(Of CheckedListBox).Single
            list.SetItemChecked(list.Items.IndexOf("THUMBNAIL"), True)
            custom.Close()
            Dim column As DataGridViewColumn = frm.gvActiveView.Columns("THUMBNAIL")
            Assert.True(column.Visible)
            Assert.Equal(2, column.DataGridView.Rows.Count)
            ' the picture cells as the grid paints them: no picture in the detail view
            For Each row As DataGridViewRow In column.DataGridView.Rows
                Assert.Null(row.Cells(column.Index).FormattedValue)
            Next
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AppendPdfAddsThePickedPdfAsANewVersionButNotToACheckedOutPdf()
        Using w As New MainBWindow("Append")
            Dim strName As String = Unique("offer").Replace(" ", "_")
            Dim strTarget As String = w.AddDocument(strName & "_a.pdf", IO.File.ReadAllBytes(NewPdf("one", "two")))
            Dim strSource As String = w.AddDocument(strName & "_b.pdf", IO.File.ReadAllBytes(NewPdf("three")))
            w.ShowCabinet(2)
            w.SelectDocument(strTarget)
            OnDialog("frmOpenvault") = Sub(f)
                                           Dim v As Object = f
                                           v.arrIDPath.Add("\" & w.CabinetId & "\" & strSource)
                                           v.arrNamePath.Add(strName & "_b.pdf")
                                           v.DialogResult = DialogResult.OK
                                       End Sub
            w.Frm.popmnuApndPdf.PerformClick()
            Assert.Equal("2", Scalar("SELECT VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", strTarget))
            Dim data As Byte() = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = '" & strTarget & "'", False), Byte())
            Using doc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(New IO.MemoryStream(data), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(3, doc.PageCount)
            End Using
            ' checked out (the grid's Check Out; its menu then offers no Append), the other PDF
            ' dragged onto it in the grid is not appended beneath the user's copy
            w.SelectDocument(strTarget)
            w.Frm.popCheckOutGrid.PerformClick()
            Dim grid As DataGridView = w.Frm.gvActiveView.GridControl
            Dim intName As Integer = w.Frm.gvActiveView.Columns("NAME").Index
            grid.CurrentCell = grid(intName, 1) ' the row dragged (a click on it)
            Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(intName, 0, False)
            Dim pt As Drawing.Point = grid.PointToScreen(New Drawing.Point(cell.X + 5, cell.Y + cell.Height \ 2))
            Dim drag As New DataObject
            drag.SetData("MelranexFormat", True)
            drag.SetData(DataFormats.FileDrop, New String() {})
            Messages.Clear()
            GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New DragEventArgs(drag, 0, pt.X, pt.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.Move)})
            Assert.Equal("This file is checked out, so a new version cannot be added.", Messages.Single)
            Assert.Equal("2", Scalar("SELECT VERSIONS FROM CONTAINER WHERE FILEID = @I", "I", strTarget))
        End Using
    End Sub

    <Fact>
    Public Sub ItemThemeListsTheSkinsAndTheOneChosenIsKeptForTheUser()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim view As ToolStripMenuItem = Entry(frm.barView)
            view.ShowDropDown()
            Dim theme As ToolStripMenuItem = Entry(frm.BarSubItemTheme, view.DropDown)
            theme.PerformClick()
            Dim skins As List(Of ToolStripMenuItem) = theme.DropDownItems.OfType(Of ToolStripMenuItem).ToList
            view.HideDropDown()
            Assert.Equal(10, skins.Count)
            skins.Single(Function(s) s.Text = "Coffee").PerformClick()
            Assert.Equal("Coffee", CStr(DVCommon.ModMain.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SkinName)))
            Assert.Equal("Coffee", frm.DefaultLookAndFeel_Skins.LookAndFeel.SkinName)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub TreeExportToFolderWritesTheFolderWithItsDocument()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Export"))
            Dim strSub As String = NewSubfolder(strCab, "Minutes")
            Dim strDoc As String = Unique("minutes") & ".txt"
            NewDocument(strSub, strDoc, "minutes of the meeting")
            ShowFolder(frm, strCab & "\" & strSub)
            Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsH", Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            PickFolder(strDir)
            frm.PopupTreeList.ShowPopup(frm.trvExplorer.PointToScreen(Drawing.Point.Empty))
            Try
                Dim export As ToolStripMenuItem = Entry(frm.mnuSubExport, frm.PopupTreeList)
                export.PerformClick()
                Entry(frm.popFolder, export.DropDown).PerformClick()
            Finally
                frm.PopupTreeList.Close()
            End Try
            Dim strFile As String = IO.Directory.GetFiles(strDir, strDoc, IO.SearchOption.AllDirectories).Single
            Assert.Equal("Minutes", IO.Path.GetFileName(IO.Path.GetDirectoryName(strFile)))
            Assert.Equal("minutes of the meeting", IO.File.ReadAllText(strFile))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub BasicEditionHidesCompareOnTheVersionsTabAndWorkflowOnTheTreesMenu()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Basic"))
            Dim strDoc As String = Unique("plan") & ".txt"
            NewDocument(strCab, strDoc, "plan")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            frm.mnuVersionHistory.PerformClick()
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.TabInfo, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            frm.popbtmpnl.Close()
            Assert.Equal(BarItemVisibility.Always, frm.popbtmMkCrnt.Visibility)
            Assert.Equal(BarItemVisibility.Never, frm.popbtmCompare.Visibility)
            frm.PopupTreeList.ShowPopup(frm.trvExplorer.PointToScreen(Drawing.Point.Empty))
            frm.PopupTreeList.Close()
            Assert.Equal(BarItemVisibility.Never, frm.popWorkflow.Visibility)
        Finally
            CloseMain(frm)
        End Try
    End Sub
    <Fact>
    Public Sub ManageEmailsOfTheToolMenuShowsItsColumnsInOrderAndWhoAddedEachAddress()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strMail As String = Unique("book") & "@example.org"
            Exec("INSERT INTO EMAILCOLLECTION (USERID, EMAILID, ENAME, COMPNAME, VISIBILITY) VALUES ('UR0001', @M, 'Ann Bell', 'Bell Ltd', 0)", "M", strMail)
            Dim strHeaders As String = Nothing, strAddedBy As String = Nothing, intShow As Integer = -2
            OnDialog("frmListEmailCollection") = Sub(f)
                                                     Dim list = CType(f, ZenriMex.frmListEmailCollection)
                                                     strHeaders = String.Join("|", list.gdEmailList.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText))
                                                     strAddedBy = CStr(list.gvEmailList.GetRowCellValue(list.gvEmailList.LocateByValue("EMAILID", strMail), "USERNAME"))
                                                     intShow = list.cmbShow.SelectedIndex
                                                     f.Close()
                                                 End Sub
            Dim tool As ToolStripMenuItem = Entry(frm.barTool)
            tool.ShowDropDown()
            Dim book As ToolStripMenuItem = Entry(frm.BarSubItemAdrsbook, tool.DropDown)
            book.ShowDropDown()
            Entry(frm.tbtnManageEmails, book.DropDown).PerformClick()
            Assert.Equal(String.Join("|", ZenriMex.My.Resources.option_Share_Grid_Column2, ZenriMex.My.Resources.frmServer_gvUsers_Col_EMAIL_Cap, ZenriMex.My.Resources.Cap_Company,
                                     ZenriMex.My.Resources.strPrivate, ZenriMex.My.Resources.Grid_Cap_CreatedBy), strHeaders)
            Assert.Equal("admin", strAddedBy)
            Assert.Equal(0, intShow)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub TheStepWindowGivesNoManagersEditingToAUserWhoseIdIsPartOfAManagersId()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            ' a clerk (no administrator), and a workflow run whose manager's ID begins with the clerk's
            Dim strUser As String = ("UT" & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, 5)
            Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE, USERTYPE) VALUES (@I, @N, 'Clerk', '1', 1, 0)", "I", strUser, "N", "clerk" & strUser.ToLowerInvariant)
            Dim intRun As Integer = CInt(Scalar("SELECT COALESCE(MAX(INSTANCEID), 0) + 1 FROM WFINSTANCEMASTER"))
            Exec("INSERT INTO WFINSTANCEMASTER (INSTANCEID, INITIATEDBY, INITIATEDATE, MANAGERS, COMPLETED) VALUES (@I, 'UR0001', CURRENT_TIMESTAMP, @M, 0)", "I", intRun, "M", strUser & "9")
            ZenriMex.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = '" & strUser & "'").Rows(0))
            frm.trvExplorer.SetFocusedNode(frm.Getnode("DV"))
            ' the step window as the workflow menu opens it (and the older one): the participants stay as they are
            Using wnd As New ZenriMex.frmWFProcessEx(intRun, Nothing)
                Assert.False(wnd.dvAttachParticipants.AllowDelete)
            End Using
            Using wnd As New ZenriMex.frmWFProcess(intRun, Nothing)
                Assert.False(wnd.dvAttachParticipants.AllowDelete)
            End Using
            ' the clerk made one of the run's managers: now he may
            Exec("UPDATE WFINSTANCEMASTER SET MANAGERS = @M WHERE INSTANCEID = @I", "M", strUser & "9," & strUser, "I", intRun)
            Using wnd As New ZenriMex.frmWFProcessEx(intRun, Nothing)
                Assert.True(wnd.dvAttachParticipants.AllowDelete)
            End Using
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
