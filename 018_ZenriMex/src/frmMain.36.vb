Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's searches (saved searches run or refined, the folder search in the tree, the
''' recent search texts), the favourites tool bar, the e-forms menu, the calendar's appointments,
''' Refresh, and the workflow menu's commands.
''' </summary>
Partial Public Class frmMain

    ''' <summary>The recent texts of the folder search box (column 0, newest first).</summary>
    Private dtFolderSearch As DataTable

#Region " Searches "
    ''' <summary>
    ''' While a search runs, the search commands and trees are off; when it is over (the search
    ''' window closed) they and the menus the search turned off (frmSearch.SearchMenuDisable) are on.
    ''' </summary>
    Public Sub enable_disableonsearch(ByVal blnEnable As Boolean)
        trvSearch.Enabled = blnEnable
        tbtnSearchMain.Enabled = blnEnable
        tbtnAdvSearch.Enabled = blnEnable
        tbtnProfileSearchs.Enabled = blnEnable
        mnuSearch.Enabled = blnEnable
        cmdSaveSearch.Enabled = blnEnable
        cmdRefineSrch.Enabled = blnEnable
        barFile.Enabled = blnEnable
        barEdit.Enabled = blnEnable
        barView.Enabled = blnEnable
        barTool.Enabled = blnEnable
        barHelp.Enabled = blnEnable
        tbtnRecycleBin.Enabled = blnEnable
        tbtnTask.Enabled = blnEnable
        tbtnLogout.Enabled = blnEnable
        tbtnExplorer.Enabled = blnEnable
    End Sub

    ''' <summary>
    ''' Puts a saved search (the SAVESEARCH row in table 0, its index conditions in table 1) into
    ''' the search dialog's fields. A free-text search (TYPEOFSEARCH 0) fills the free-text part.
    ''' blnRefine keeps the dialog's own saving for the refined search.
    ''' </summary>
    Private Sub SetSearchCriteria(ByVal ds As DataSet, ByVal frm As frmSearch, ByVal blnRefine As Boolean)
        Dim dr As DataRow = ds.Tables(0).Rows(0)
        Dim Txt As Func(Of String, String) = Function(c) If(dr.Table.Columns.Contains(c) AndAlso Not IsDBNull(dr(c)), CStr(dr(c)).Trim, "")
        If Txt("TYPEOFSEARCH") = "0" Then
            frm.blnFreeSearch = True
            frm.txtFreeTextSearch.Text = Txt("SEARCHTEXT")
            frm.chkTextField.Checked = Txt("SFNAME") = "Y"
            frm.chkContent.Checked = Txt("SCONT") = "Y"
            frm.chkProfile.Checked = Txt("SPROFILE") = "1"
            Exit Sub
        End If
        frm.blnFreeSearch = False
        If IsNumeric(Txt("CONDFLG")) Then frm.rdoOption.SelectedIndex = CInt(Txt("CONDFLG"))
        frm.cbkFileName.Checked = Txt("SFNAME") = "Y"
        frm.cbkDescription.Checked = Txt("SDESC") = "Y"
        frm.cbkInsideFile.Checked = Txt("SCONT") = "Y"
        frm.cbkversionnote.Checked = Txt("SVERSION") = "Y"
        frm.ChkAnnotation.Checked = Txt("SNOTE") = "Y"
        If Txt("VERSION") = "1" Then frm.rdoVersion.SelectedIndex = 1
        frm.mruSearchText.Text = Txt("SEARCHTEXT")
        If Txt("SPATH") <> "" Then
            frm.strSearchPath(0) = Txt("SPATH")
            Dim strName As String = GetPath(IO.Path.GetFileName(Txt("SPATH")), "N")
            frm.btnEdit.Text = If(strName.Contains(">"), strName.Substring(strName.IndexOf(">") + 1), Txt("SPATH"))
        End If
        frm.chkcrntfolder.Checked = Txt("SRCH_IN_CURNT_FOLDER") = "1" OrElse String.Equals(Txt("SRCH_IN_CURNT_FOLDER"), "True", StringComparison.OrdinalIgnoreCase)
        frm.chkArchive.Checked = Txt("ARCHIVED") = "1" OrElse String.Equals(Txt("ARCHIVED"), "True", StringComparison.OrdinalIgnoreCase)
        frm.strCheckoutby = Txt("CHECKEDBY")
        frm.lkupCheckout.EditValue = Txt("CHECKEDBY")
        frm.strOwnerID = Txt("OWNERID")
        frm.lkupOwner.EditValue = Txt("OWNERID")
        If IsNumeric(Txt("SFOLDERFILE")) Then frm.cmbsearchfor.SelectedIndex = CInt(Txt("SFOLDERFILE"))
        If Txt("FILEMODE") <> "" Then
            frm.cbkDate.Checked = True
            frm.cmdDateMode.EditValue = Txt("FILEMODE")
            frm.strDateCond = If(Txt("FILEMODE").ToUpper(Cl_En).Contains("MODIF"), "FILEMODIFIEDDATE", "FILECREATEDDATE")
            If IsNumeric(Txt("DAYS")) AndAlso CInt(Txt("DAYS")) >= 0 Then
                frm.rdoDays.SelectedIndex = 0
                frm.spnDays.Value = CInt(Txt("DAYS"))
            Else
                frm.rdoDate.SelectedIndex = 0
                If IsDate(Txt("FROM_DT")) Then frm.dtpFrom.EditValue = CDate(Txt("FROM_DT"))
                If IsDate(Txt("THROUGH_DT")) Then frm.dtpThrough.EditValue = CDate(Txt("THROUGH_DT"))
            End If
        End If
        If Txt("SIZEMODE") <> "" Then
            frm.cbkSize.Checked = True
            frm.cmbSize.EditValue = Txt("SIZEMODE")
            If IsNumeric(Txt("FSIZE")) Then frm.spnSize.Value = CDec(Txt("FSIZE"))
        End If
        If Txt("FLAGNAME") <> "" Then
            frm.cbkflag.Checked = True
            frm.strFlagName = Txt("FLAGNAME")
        End If
        frm.PS_TEXTINFILE = Txt("PS_TEXTINFILE")
        frm.PS_DOCID = Txt("PS_DOCID")
        frm.PS_CRDTCRITERIA = Txt("PS_CRDTCRITERIA")
        frm.PS_CRDTVALUE = Txt("PS_CRDTVALUE")
        frm.PS_MDDTCRITERIA = Txt("PS_MDDTCRITERIA")
        frm.PS_MDDTVALUE = Txt("PS_MDDTVALUE")
        If Txt("SPROFILE") = "1" AndAlso ds.Tables.Count > 1 Then
            frm.chkProfileSearch.Checked = True
            Dim dtCond As DataTable = TryCast(frm.gdProfilePropSearch.DataSource, DataTable)
            If dtCond IsNot Nothing Then
                dtCond.Rows.Clear()
                For Each drCond As DataRow In ds.Tables(1).Rows
                    Dim drNew As DataRow = dtCond.NewRow
                    For Each pair As String() In New String()() {New String() {"PROFILENAME", "PROFILEID"}, New String() {"PROPERTYNAME", "PROPERTYID"}, New String() {"PROPERTYVALUE", "PROPERTYVALUE"}, New String() {"CRITERIA", "CRITERIA"}}
                        If dtCond.Columns.Contains(pair(0)) Then drNew(pair(0)) = drCond(pair(1))
                    Next
                    dtCond.Rows.Add(drNew)
                    If CStr(drCond("WITHABOVE") & "").Trim.ToUpperInvariant = "OR" Then frm.rdgProfileProp.SelectedIndex = 1
                Next
            End If
        End If
        blnSaveSearch = blnRefine
    End Sub

    ''' <summary>Opens the search dialog with a saved search's criteria, to be changed, run and saved again.</summary>
    Private Sub RefineSearch(ByVal ds As DataSet)
        objSearch = New frmSearch(">", True, True)
        SetSearchCriteria(ds, objSearch, True)
        objSearch.ShowDialog(Me)
    End Sub

    ''' <summary>A saved search chosen in the favourites menu runs as a double click on it in the search tree does.</summary>
    Private Sub SaveSeach_item_click(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim strNo As String = CStr(e.Item.Tag).Trim
        trvSearch_Click(trvSearch, EventArgs.Empty)
        Dim node As TreeListNode = Nothing
        For Each nodRoot As TreeListNode In trvSearch.Nodes
            node = FindNodeByTag(nodRoot, strNo)
            If node IsNot Nothing Then Exit For
        Next
        If node Is Nothing Then
            XtraMessageBoxShow(Message("A44"))
            Exit Sub
        End If
        trvSearch.SetFocusedNode(node)
        trvSearch_DoubleClick(trvSearch, EventArgs.Empty)
    End Sub

    Private Function FindNodeByTag(ByVal node As TreeListNode, ByVal strTag As String) As TreeListNode
        If CStr(node.Tag) = strTag Then Return node
        For Each child As TreeListNode In node.Nodes
            Dim found As TreeListNode = FindNodeByTag(child, strTag)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the cabinet tree along a folder's id path ("FDcab\FDsub\...") below the vault's node,
    ''' reading each folder's children on the way, and focuses the folder.
    ''' </summary>
    Public Sub SetTreeSearchNode(ByVal nodRoot As TreeListNode, ByVal strIdPath As String)
        If nodRoot Is Nothing OrElse String.IsNullOrEmpty(strIdPath) Then Exit Sub
        Dim node As TreeListNode = nodRoot
        For Each strId As String In strIdPath.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
            objtree.FillChildrenOnce(node)
            Dim nodNext As TreeListNode = Nothing
            For Each child As TreeListNode In node.Nodes
                If String.Equals(IO.Path.GetFileName(CStr(child("PATH"))), strId, StringComparison.OrdinalIgnoreCase) Then
                    nodNext = child
                    Exit For
                End If
            Next
            If nodNext Is Nothing Then Exit For
            node.Expanded = True
            node = nodNext
        Next
        trvExplorer.SetFocusedNode(node)
    End Sub

    ''' <summary>
    ''' The folder search of the tree box: the cabinets and folders the user may list whose names
    ''' match the pattern (FOLDERSEARCH) are shown in the result tree (TrvTop: name, path, id).
    ''' </summary>
    Private Sub FillTreeSearch(ByVal strPattern As String)
        Try
            Dim ds As DataSet = objDB.storeProcedureDataset("FOLDERSEARCH", New ArrayList From {"SRCHQUERY", "UID"}, New ArrayList From {strPattern, strUserId})
            Dim dtFound As DataTable = Nothing
            Dim dtSecurity As DataTable = Nothing
            For Each dt As DataTable In ds.Tables
                If dt.Columns.Contains("FFID") Then dtFound = dt Else dtSecurity = dt
            Next
            TrvTop.BeginUnboundLoad()
            TrvTop.Nodes.Clear()
            If dtFound IsNot Nothing Then
                For Each dr As DataRow In dtFound.Rows
                    Dim drSec() As DataRow = If(dtSecurity Is Nothing, Nothing, dtSecurity.Select("SECURITYID='" & CStr(dr("SEID") & "").Replace("'", "''") & "'"))
                    If Not FileFolderRight(CStr(dr("SEID") & ""), CStr(dr("OWNERID") & "").Trim, MainModule.RIGHT.LIST, CStr(dr("FFID")).Trim, drSec) Then Continue For
                    Dim strId As String = CStr(dr("FFID")).Trim
                    Dim strPath As String = GetPath(strId, "N")
                    Dim node As TreeListNode = TrvTop.AppendNode(New Object() {dr("FNAME"), If(strPath.Contains(">"), strPath.Substring(strPath.IndexOf(">") + 1), strPath), If(strPath.Contains(">"), strPath.Substring(0, strPath.IndexOf(">")), strId)}, CType(Nothing, TreeListNode))
                    node.Tag = strId
                    node.StateImageIndex = If(IsDBNull(dr("ICONID")), 0, GetIconIDX("AUM" & CStr(dr("ICONID"))))
                Next
            End If
            TrvTop.EndUnboundLoad()
            ' Docked after the search box above it (the last docked fills what is left), so no result lies under the box.
            TrvTop.BringToFront()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Ends a folder search: the cabinet tree comes back and the search box is empty again.</summary>
    Private Sub CloseFolderSearchTree()
        TrvTop.Nodes.Clear()
        TrvTop.Visible = False
        trvExplorer.Visible = True
        mruSrchFldr.Text = My.Resources.frmMain_FolderSearch
        mruSrchFldr.Properties.Buttons(0).Tag = Nothing
        mruSrchFldr.Properties.Buttons(0).Visible = True
        mruSrchFldr.Properties.Buttons(1).Visible = False
        pnlTreeTop.Height = mruSrchFldr.Bottom + 4
    End Sub

    ''' <summary>The folder search box's recent texts, newest first and each once, are kept in dtFolderSearch.</summary>
    Private Sub Update_DtFolderSearch(ByVal mru As DevExpress.XtraEditors.MRUEdit)
        dtFolderSearch = RecentTexts(mru)
    End Sub

    ''' <summary>The search dialog's recent texts are kept for the main window's search box (MainModule.dtfilesrch).</summary>
    Public Sub Update_DtFileSearch(ByVal mru As DevExpress.XtraEditors.MRUEdit)
        dtfilesrch = RecentTexts(mru)
    End Sub

    Private Function RecentTexts(ByVal mru As DevExpress.XtraEditors.MRUEdit) As DataTable
        Dim dt As New DataTable("MRU")
        dt.Columns.Add("TEXT", GetType(String))
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        If mru.Text.Trim <> "" AndAlso seen.Add(mru.Text.Trim) Then dt.Rows.Add(mru.Text.Trim)
        For Each item As Object In mru.Properties.Items
            Dim strText As String = CStr(item).Trim
            If strText <> "" AndAlso strText <> My.Resources.frmMain_FolderSearch AndAlso seen.Add(strText) Then dt.Rows.Add(strText)
        Next
        Return dt
    End Function
#End Region

#Region " Favourites, e-forms, calendar, refresh "
    ''' <summary>
    ''' The favourites tool bar: a button per favourite folder or place of the user (FAVORITES),
    ''' and the favourite files under its Files menu; each opens what it names.
    ''' </summary>
    Public Sub FillFavToolbar()
        Try
            toolFavBar.ItemLinks.Clear()
            toolFavBar.AddItem(mnuFavFiles)
            mnuFavFiles.ItemLinks.Clear()
            Using objFav As New MelranexBL.MelranexMisc.Favorites
                For Each dr As DataRow In objFav.GetFavoritesData(MelranexBL.mainmodule.FavoriteFillMode.FolderOnly, strUserId).Rows
                    Dim item As New BarButtonItem With {.Caption = CStr(dr("FFNAME")).Replace("&", "&&"), .Tag = CStr(dr("FFID")).Trim, .PaintStyle = BarItemPaintStyle.CaptionGlyph}
                    item.Glyph = imglstmain.Images(If(IsDBNull(dr("ICONID")), 0, GetIconIDX("AUM" & CStr(dr("ICONID")))))
                    AddHandler item.ItemClick, AddressOf FavItem_ItemClick
                    toolFavBar.AddItem(item)
                Next
            End Using
            For Each dr As DataRow In DbTable("SELECT F.FFID, C.FILENAME FROM FAVORITES F JOIN CONTAINER C ON C.FILEID=F.FFID WHERE F.USERID=@P0 AND C.FILEDELETEFLAG='N' ORDER BY C.FILENAME", strUserId).Rows
                Dim item As New BarButtonItem With {.Caption = CStr(dr("FILENAME")).Replace("&", "&&"), .Tag = CStr(dr("FFID")).Trim}
                AddHandler item.ItemClick, AddressOf FavItem_ItemClick
                mnuFavFiles.AddItem(item)
            Next
            mnuFavFiles.Enabled = mnuFavFiles.ItemLinks.Count > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Manage Favourites of the favourites menu: the favourite files and folders view of the workspace.</summary>
    Private Sub mnuManageFavorites_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuManageFavorites.ItemClick
        Dim node As TreeListNode = trvExplorer.FindNodeByFieldValue("PATH", "MWFLFD")
        If node IsNot Nothing Then trvExplorer.SetFocusedNode(node)
    End Sub

    ''' <summary>
    ''' The e-forms menu: the published e-forms (EFORM_GETEFORMLIST) to fill in, when the document
    ''' server's licence allows e-forms; without it the e-form commands are hidden.
    ''' </summary>
    Private Sub GenerateEFormMenu()
        Try
            Dim blnAllowed As Boolean = False
            If mySocket IsNot Nothing Then
                blnAllowed = String.Equals(CStr(mySocket.eForm_Validate()).Trim(ChrW(0), " "c), "True", StringComparison.OrdinalIgnoreCase)
            End If
            Dim vis As BarItemVisibility = If(blnAllowed, BarItemVisibility.Always, BarItemVisibility.Never)
            tbtnEForm.Visibility = vis
            popupeForms.Visibility = vis
            barCreateEforms.Visibility = vis
            barIncompleteForms.Visibility = vis
            If Not blnAllowed Then Exit Sub
            barCreateEforms.ItemLinks.Clear()
            For Each dr As DataRow In objDB.storeProcedureDataTable("EFORM_GETEFORMLIST", New ArrayList From {"UID"}, New ArrayList From {strUserId}).Rows
                If dr.Table.Columns.Contains("PUBLISHMODE") AndAlso Not CBool(dr("PUBLISHMODE")) Then Continue For
                Dim item As New BarButtonItem With {.Caption = CStr(dr("FORMNAME")).Replace("&", "&&"), .Tag = CStr(dr("FORMID"))}
                barCreateEforms.AddItem(item)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The calendar shows the user's tasks as appointments on their due dates: personal tasks, and
    ''' tasks sent to or by the user, each with its title.
    ''' </summary>
    Public Sub FillSchedulerAppointment()
        Try
            Dim dt As DataTable = DbTable("SELECT TASKID, TASKTITLE, DUEDATE, STATUS FROM TASK WHERE OWNERID=@P0 AND DUEDATE IS NOT NULL " &
                                          "UNION SELECT TASKID, TASKTITLE, DUEDATE, STATUS FROM TASKROUTING WHERE (USERID=@P0 OR OWNERID=@P0) AND DUEDATE IS NOT NULL", strUserId)
            SchedulerStorage1.Appointments.Items.Clear()
            For Each dr As DataRow In dt.Rows
                Dim apt As DevExpress.XtraScheduler.Appointment = SchedulerStorage1.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
                apt.Start = CDate(dr("DUEDATE"))
                apt.Duration = TimeSpan.FromHours(1)
                apt.Subject = CStr(dr("TASKTITLE") & "")
                apt.Description = CStr(dr("TASKID"))
                SchedulerStorage1.Appointments.Add(apt)
            Next
            schedulerControl1.Storage = SchedulerStorage1
            schedulerControl1.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The tasks whose reminders PendingReminder looks at (dtPersonalTask): the user's personal
    ''' tasks and the open tasks sent to or by the user, with the other party (MEMBERID, MEMBERNAME).
    ''' </summary>
    Private Sub LoadReminderTasks()
        Try
            dtPersonalTask = DbTable("SELECT TASKID, TASKTITLE, DUEDATE, REMINDERDATE, REMINDERTIME, OWNERID AS MEMBERID, '' AS MEMBERNAME FROM TASK WHERE OWNERID=@P0 AND STATUS='C' AND REMINDERDATE IS NOT NULL " &
                                     "UNION SELECT T.TASKID, T.TASKTITLE, T.DUEDATE, T.REMINDERDATE, T.REMINDERTIME, T.OWNERID, U.USERNAME FROM TASKROUTING T LEFT JOIN USERMASTER U ON U.USERID=T.OWNERID WHERE T.USERID=@P0 AND T.STATUS='C' AND T.REMINDERDATE IS NOT NULL " &
                                     "UNION SELECT T.TASKID, T.TASKTITLE, T.DUEDATE, T.REMINDERDATE, T.REMINDERTIME, T.USERID, U.USERNAME FROM TASKROUTING T LEFT JOIN USERMASTER U ON U.USERID=T.USERID WHERE T.OWNERID=@P0 AND T.USERID<>@P0 AND T.STATUS='C' AND T.REMINDERDATE IS NOT NULL", strUserId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            dtPersonalTask = New DataTable
        End Try
    End Sub

    ''' <summary>Reminders due since the last look are shown; the time of this look is kept (DATETIMEONCLIENTPC) for the next.</summary>
    Private Sub ShowDueReminders()
        LoadReminderTasks()
        PendingReminder()
        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DATETIMEONCLIENTPC, Now.ToString("MM/dd/yyyy HH:mm", Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>Refresh: the selected tab is filled again from the database, with the focused tree node's children.</summary>
    Public Sub mnuRefresh_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnRefresh.ItemClick
        Try
            WaitCursor()
            If tcmain.SelectedTabPage IsNot Nothing AndAlso tcmain.SelectedTabPage.Tag IsNot Nothing Then
                EditHashTable(IO.Path.GetFileName(CStr(tcmain.SelectedTabPage.Tag)), True)
                EditHashTable(CStr(tcmain.SelectedTabPage.Tag), True)
            End If
            If trvExplorer.FocusedNode IsNot Nothing AndAlso strModule = "Explorer" Then RefreshTree(trvExplorer.FocusedNode)
            FillTabPage()
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub
#End Region

End Class
