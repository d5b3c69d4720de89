Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's View menu and the grid's tool bar: the panels (bottom, right, viewer,
''' favourites), detail or thumbnails, the card modes and zoom, sorting, the extension filter,
''' the columns, the skin; the menus that fill as they open, the section tabs, and the tips.
''' </summary>
Partial Public Class frmMain

    Private blnSkinItemsJoined As Boolean = False

#Region " Panels "
    Private Sub mnuBtmPnl_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuBtmPnl.ItemClick
        Dim blnWorkflow As Boolean = trvExplorer.FocusedNode IsNot Nothing AndAlso CStr(trvExplorer.FocusedNode.Tag).StartsWith("WFLOW")
        ShowHideBottomPanel(blnWorkflow, mnuBtmPnl.Checked)
        If mnuBtmPnl.Checked AndAlso Not blnWorkflow AndAlso TabInfo.SelectedTabPage IsNot Nothing Then
            If dsInfo IsNot Nothing Then dsInfo.Tables.Clear()
            TabInformation(TabInfo.SelectedTabPage.Name, "")
        End If
        editXml("BottomPanel", mnuBtmPnl.Checked)
    End Sub

    ''' <summary>The right-hand panel's parts (profile, notes, tasks) shown as the View menu's checks say.</summary>
    Private Sub mnuChkProfile_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuChkProfile.ItemClick, mnuChkNote.ItemClick, mnuChkTask.ItemClick
        SetRightPanel()
        editXml("RightPanel", If(mnuChkProfile.Checked, "P", "") & If(mnuChkNote.Checked, "N", "") & If(mnuChkTask.Checked, "T", ""))
        If mnuChkProfile.Checked OrElse mnuChkNote.Checked OrElse mnuChkTask.Checked Then ShowRightPanelProfile()
    End Sub

    ''' <summary>The document viewer beside the grid, on or off (the tool bar's preview button follows).</summary>
    Private Sub mnuShowDocViewer_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuShowDocViewer.ItemClick
        tbtnShowHidePreview.Checked = mnuShowDocViewer.Checked
        tbtnShowHidePreview_ItemClick(tbtnShowHidePreview, e)
        If mnuShowDocViewer.Checked Then ShowDocumentViewer("")
    End Sub

    ''' <summary>The favourites tool bar, shown or hidden.</summary>
    Private Sub mnuShowHideFavBar_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuShowHideFavBar.ItemClick
        toolFavBar.Visible = Not toolFavBar.Visible
        If toolFavBar.Visible Then FillFavToolbar()
        editXml("FavoritesBar", toolFavBar.Visible)
    End Sub

    ''' <summary>The drop zone takes files from outside (copied in) where the user may add documents.</summary>
    Private Sub pnldropzone_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnldropzone.DragEnter, pnldropzone.DragOver
        If e.Data.GetDataPresent("MelranexFormat") OrElse e.Data.GetDataPresent("MelranexFormatVersion") Then
            e.Effect = DragDropEffects.None
        ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) OrElse (e.Data.GetDataPresent("FileGroupDescriptorW") AndAlso e.Data.GetDataPresent("FileContents")) Then
            e.Effect = DragDropEffects.Copy
            pnldropzone.BackColor = SystemColors.Highlight
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

#Region " Detail, thumbnails, cards, zoom "
    ''' <summary>
    ''' Thumbnails (or back to Details): the folder's view is switched and kept for the user (its
    ''' FOLDERSETTING 'TH0000' row: 200 for detail, else the zoom), the tab filled again.
    ''' </summary>
    Private Sub tbtnthumbnails_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnthumbnails.ItemClick, mnuThumbnails.ItemClick
        SetThumbnailView(Not blnthumbnail)
    End Sub

    Private Sub tbtnDetail_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnDetail.ItemClick
        SetThumbnailView(False)
    End Sub

    Private Sub SetThumbnailView(ByVal blnThumb As Boolean)
        Try
            Dim node As TreeListNode = trvExplorer.FocusedNode
            If node Is Nothing Then Exit Sub
            Dim strTag As String = CStr(node.Tag)
            If strTag <> "DV" AndAlso strTag <> "DR" AndAlso Not strTag.StartsWith("FD") Then Exit Sub
            Dim objFolder As Object = If(strTag = "DV", CObj(DBNull.Value), IO.Path.GetFileName(CStr(node("PATH"))))
            Dim intOrder As Integer = If(blnThumb, If(trackvalue > 0 AndAlso trackvalue < 200, trackvalue, 75), 200)
            SaveFolderSetting(objFolder, "TH0000", intOrder, Nothing)
            blnthumbnail = blnThumb
            tbtnthumbnails.Caption = If(blnThumb, My.Resources.Details_Text, My.Resources.Thumbnail_Text)
            mnuThumbnails.Caption = tbtnthumbnails.Caption
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The user's setting of a folder's view (FOLDERSETTING): one row per folder, user and kind.</summary>
    Private Sub SaveFolderSetting(ByVal objFolder As Object, ByVal strProperty As String, ByVal intOrder As Integer, ByVal strSort As String)
        Dim strWhere As String = If(IsDBNull(objFolder), "FOLDERID IS NULL", "FOLDERID=@FOLDER") & " AND USERID=@USERID AND PROPERTYID=@PROP"
        Dim arrNames As New ArrayList From {"USERID", "PROP"}
        Dim arrValues As New ArrayList From {strUserId, strProperty}
        If Not IsDBNull(objFolder) Then
            arrNames.Add("FOLDER")
            arrValues.Add(objFolder)
        End If
        objDB.cmdExecuteNonQuery("DELETE FROM FOLDERSETTING WHERE " & strWhere, arrNames, arrValues)
        objDB.cmdExecuteNonQuery("INSERT INTO FOLDERSETTING (FOLDERID, PROPERTYID, ORDERID, USERID, SORTORDER) VALUES (@FOLDER, @PROP, @ORDER, @USERID, @SORT)",
                                 New ArrayList From {"FOLDER", "PROP", "ORDER", "USERID", "SORT"}, New ArrayList From {objFolder, strProperty, intOrder, strUserId, If(strSort, CObj(DBNull.Value))})
    End Sub

    ''' <summary>The card view's layout: carousel, several rows or columns of cards, one card, one column or one row.</summary>
    Private Sub tbtncarouselmode_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtncarouselmode.ItemClick, tbtnMultiRowmode.ItemClick, tbtnMultiColmode.ItemClick, tbtnsingleCardmode.ItemClick, tbtnsingleColmode.ItemClick, tbtnsingleRowdmode.ItemClick
        Dim lv As LayoutView = TryCast(gvActiveView, LayoutView)
        If lv Is Nothing OrElse e Is Nothing Then Exit Sub
        Select Case True
            Case e.Item Is tbtncarouselmode : lv.OptionsView.ViewMode = LayoutViewMode.Carousel
            Case e.Item Is tbtnMultiRowmode : lv.OptionsView.ViewMode = LayoutViewMode.MultiRow
            Case e.Item Is tbtnMultiColmode : lv.OptionsView.ViewMode = LayoutViewMode.MultiColumn
            Case e.Item Is tbtnsingleCardmode : lv.OptionsView.ViewMode = LayoutViewMode.SingleRecord
            Case e.Item Is tbtnsingleColmode : lv.OptionsView.ViewMode = LayoutViewMode.Column
            Case e.Item Is tbtnsingleRowdmode : lv.OptionsView.ViewMode = LayoutViewMode.Row
        End Select
    End Sub

    ''' <summary>The zoom of the thumbnails: the cards take the new size, kept as the folder's view.</summary>
    Private Sub RepositoryItemZoomTrackBar1_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RepositoryItemZoomTrackBar1.EditValueChanged
        Try
            Dim obj As Object = CType(sender, BaseEdit).EditValue
            If obj Is Nothing OrElse Not IsNumeric(obj) Then Exit Sub
            trackvalue = Math.Max(10, Math.Min(199, CInt(obj)))
            Dim lv As LayoutView = TryCast(gvActiveView, LayoutView)
            If lv Is Nothing Then Exit Sub
            setlayoutview_Columns(lv, 1)
            Dim node As TreeListNode = trvExplorer.FocusedNode
            If node IsNot Nothing AndAlso (CStr(node.Tag) = "DV" OrElse CStr(node.Tag) = "DR" OrElse CStr(node.Tag).StartsWith("FD")) Then
                SaveFolderSetting(If(CStr(node.Tag) = "DV", CObj(DBNull.Value), IO.Path.GetFileName(CStr(node("PATH")))), "TH0000", trackvalue, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Sort "
    ''' <summary>Sort By of the tool bar: the grid's rows in that order, folders first; kept as the folder's sort ('SO0000').</summary>
    Private Sub rpilkpsortby_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rpilkpsortby.EditValueChanged
        Dim strSort As String = CStr(CType(sender, BaseEdit).EditValue & "")
        If strSort <> "" Then SortGrid(strSort)
    End Sub

    Private Sub mnu_btnByName_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnu_btnByName.ItemClick
        SortGrid("NAME")
    End Sub

    Private Sub mnu_btnByDate_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnu_btnByDate.ItemClick
        SortGrid("MODIFIED DATE DESC")
    End Sub

    Private Sub mnu_btnBySize_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnu_btnBySize.ItemClick
        SortGrid("SIZE DESC")
    End Sub

    Private Sub mnu_btnByIcon_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnu_btnByIcon.ItemClick
        SortGrid("EXTENSION")
    End Sub

    ''' <summary>Orders the grid's table (folders before documents, then strSort), the tool bar shows it, the folder keeps it.</summary>
    Private Sub SortGrid(ByVal strSort As String)
        Try
            If ActiveTable Is Nothing Then Exit Sub
            Dim strColumn As String = strSort.Replace(" DESC", "").Replace(" ASC", "").Trim
            If Not ActiveTable.Columns.Contains(strColumn) Then Exit Sub
            ActiveTable.DefaultView.Sort = "TAG," & "[" & strColumn & "]" & If(strSort.EndsWith(" DESC"), " DESC", "")
            If gvActiveView IsNot Nothing Then gvActiveView.GridControl.DataSource = ActiveTable.DefaultView
            sortString = strSort
            tbtnSortBy.EditValue = strSort
            Dim node As TreeListNode = trvExplorer.FocusedNode
            If node IsNot Nothing AndAlso (CStr(node.Tag) = "DR" OrElse CStr(node.Tag).StartsWith("FD")) Then
                SaveFolderSetting(IO.Path.GetFileName(CStr(node("PATH"))), "SO0000", 0, strSort)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Arrange Icons By: the command of the order the grid has is ticked (its caption marked).</summary>
    Private Sub mnuSubArrangeIcon_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSubArrangeIcon.Popup
        Dim strCol As String = sortString.Replace(" DESC", "").Trim
        mnu_btnByName.Down = strCol = "NAME"
        mnu_btnByDate.Down = strCol = "MODIFIED DATE"
        mnu_btnBySize.Down = strCol = "SIZE"
        mnu_btnByIcon.Down = strCol = "EXTENSION"
        Dim blnCards As Boolean = TypeOf gvActiveView Is LayoutView OrElse TypeOf gvActiveView Is GridView
        mnuSubArrangeIcon.Enabled = blnCards
    End Sub
#End Region

#Region " Extension filter, columns "
    ''' <summary>The extensions of each kind of the extension filter.</summary>
    Private Function FilterExtensions(ByVal item As BarItem) As String()
        Select Case True
            Case item Is mnuFilterWord : Return wordExtension.Split(","c)
            Case item Is mnuFilterExcel : Return excelExtension.Split(","c)
            Case item Is mnuFilterPDF : Return New String() {".pdf"}
            Case item Is mnuFilterEmail : Return New String() {".msg", ".eml"}
            Case item Is mnuFilterText : Return New String() {".txt", ".csv", ".xml", ".log"}
            Case item Is mnuFilterImg : Return New String() {".jpg", ".jpeg", ".png", ".gif", ".bmp", ".tif", ".tiff"}
        End Select
        Return New String() {}
    End Function

    ''' <summary>
    ''' A kind of the extension filter, ticked or not: the grid shows the folders and the documents
    ''' of the kinds ticked (Other: every extension none of the others names).
    ''' </summary>
    Private Sub mnuFilterWord_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuFilterWord.ItemClick, mnuFilterExcel.ItemClick, mnuFilterPDF.ItemClick, mnuFilterEmail.ItemClick, mnuFilterText.ItemClick, mnuFilterImg.ItemClick, mnuFilterOther.ItemClick
        Try
            If e IsNot Nothing AndAlso Not TypeOf e.Item Is BarCheckItem Then CType(e.Item, BarBaseButtonItem).Down = Not CType(e.Item, BarBaseButtonItem).Down
            ApplyExtFilter()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Function FilterTicked(ByVal item As BarItem) As Boolean
        If TypeOf item Is BarCheckItem Then Return CType(item, BarCheckItem).Checked
        Return Not CType(item, BarBaseButtonItem).Down
    End Function

    Private Sub ApplyExtFilter()
        If gvActiveView Is Nothing OrElse gvActiveView.Columns("EXTENSION") Is Nothing Then Exit Sub
        Dim kinds() As BarItem = {mnuFilterWord, mnuFilterExcel, mnuFilterPDF, mnuFilterEmail, mnuFilterText, mnuFilterImg}
        Dim lstShown As New List(Of String), lstNamed As New List(Of String)
        For Each item As BarItem In kinds
            For Each strExt As String In FilterExtensions(item)
                lstNamed.Add("'" & strExt.Trim.ToUpper(Cl_En) & "'")
                If FilterTicked(item) Then lstShown.Add("'" & strExt.Trim.ToUpper(Cl_En) & "'")
            Next
        Next
        Dim strFilter As String = "[TAG] <> 'c'"
        If lstShown.Count > 0 Then strFilter &= " OR [EXTENSION] IN (" & String.Join(",", lstShown) & ")"
        If FilterTicked(mnuFilterOther) Then strFilter &= " OR NOT [EXTENSION] IN (" & String.Join(",", lstNamed) & ")"
        gvActiveView.ActiveFilterString = If(lstShown.Count = lstNamed.Count AndAlso FilterTicked(mnuFilterOther), "", strFilter)
        StatusbarDisplay()
    End Sub

    ''' <summary>The extension filter's button: every kind ticked again, the grid unfiltered.</summary>
    Private Sub tbtnExtFilter_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnExtFilter.ItemClick
        For Each item As BarItem In New BarItem() {mnuFilterWord, mnuFilterExcel, mnuFilterPDF, mnuFilterEmail, mnuFilterText, mnuFilterImg, mnuFilterOther}
            If Not TypeOf item Is BarCheckItem Then CType(item, BarBaseButtonItem).Down = False
        Next
        ResetExtFilter()
        StatusbarDisplay()
    End Sub

    ''' <summary>Customize Columns: the grid's column chooser (its columns shown or hidden by the user).</summary>
    Private Sub popCustomizeGridBlank_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popCustomizeGridBlank.ItemClick
        Dim gv As GridView = TryCast(gvActiveView, GridView)
        If gv IsNot Nothing Then gv.ShowCustomization()
    End Sub
#End Region

#Region " Menus that fill as they open "
    ''' <summary>The skin menu: the skins (those of the hidden Skins menu) listed, the one in use ticked; choosing one applies it and keeps it for the user.</summary>
    Private Sub BarSubItemTheme_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles BarSubItemTheme.Popup
        Dim skins() As BarCheckItem = {chkCaramel, chkMoneyTwins, chkLilian, chkAsphalt, chkiMaginary, chkCoffee, chkLiquidSky, chkLondonLiqSky, chkGlassOceans, chkStardust}
        For Each chk As BarCheckItem In skins
            chk.Checked = String.Equals(ConvertSkinName(chk.Caption), ConvertSkinName(strSkinName), StringComparison.OrdinalIgnoreCase)
            If Not blnSkinItemsJoined Then
                AddHandler chk.ItemClick, AddressOf SkinItem_ItemClick
                BarSubItemTheme.AddItem(chk)
            End If
        Next
        blnSkinItemsJoined = True
    End Sub

    Private Sub SkinItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        strSkinName = e.Item.Caption
        SKINSETTINGS(strSkinName, DefaultLookAndFeel_Skins)
        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SkinName, strSkinName)
    End Sub

    ''' <summary>The Edit menu's commands follow the selection (the grid's rows or the tree's folder) and the clipboard.</summary>
    Private Sub barEdit_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles barEdit.Popup
        If blnClickOnGrid AndAlso gvActiveView IsNot Nothing AndAlso gvActiveView.SelectedRowsCount > 0 Then
            GridSelectionMenu(False, If(CStr(tcmain.SelectedTabPage.Tag) = "<Search>", "F", "E"), "N", False)
        Else
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        End If
        Dim blnClip As Boolean = arrCutCopyList.Count > 0 OrElse Clipboard.ContainsFileDropList()
        mnuPaste.Enabled = mnuPaste.Enabled AndAlso blnClip
    End Sub

    ''' <summary>The tree's menu: its commands for the node it is opened on.</summary>
    Private Sub PopupTreeList_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles PopupTreeList.Popup
        blnClickOnGrid = False
        MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        popPasteTree.Enabled = arrCutCopyList.Count > 0 OrElse Clipboard.ContainsFileDropList()
    End Sub

    ''' <summary>Export To: the folder export, the burner and e-mail as attachment, as the rights of the selection allow.</summary>
    Private Sub mnuSubExport_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSubExport.Popup
        ' Its items are those of its twin, the grid's Export To (popExportToGrid); the designer links none to it.
        If mnuSubExport.ItemLinks.Count = 0 Then mnuSubExport.AddItems(New BarItem() {popFolder, popEmailasAttchment})
        Dim items As List(Of String()) = SelectedItems(Not blnClickOnGrid)
        Dim blnExport As Boolean = items.Count > 0 AndAlso items.TrueForAll(Function(i) FileFolderRight(i(1), MainModule.RIGHT.EXPORT))
        popFolder.Enabled = blnExport
        popEmailasAttchment.Enabled = blnExport AndAlso items.Exists(Function(i) i(1).StartsWith("FL"))
        popBurnCDGrid.Enabled = blnExport
    End Sub

    ''' <summary>E-mail To: the ways to mail the selection, as its rights and the user's mail setting allow.</summary>
    Private Sub popEmailTo_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles popEmailTo.Popup, popupEmail.Popup
        Dim items As List(Of String()) = SelectedItems(Not blnClickOnGrid)
        Dim blnMail As Boolean = items.Exists(Function(i) i(1).StartsWith("FL") AndAlso FileFolderRight(i(1), MainModule.RIGHT.EXPORT))
        For Each item As BarItem In New BarItem() {popDefaultEmailApp, popMSOutlook, popEmail, popTbDefaultEmailApp, popMSOutlookTb, popupTbDefaultEmail, popupTbQuickEmail, mnuQuickEmail}
            item.Enabled = blnMail
        Next
        BarSubEmailTemplate.Enabled = blnMail
        BarSubEmailTempl.Enabled = blnMail
    End Sub

    ''' <summary>The workflow menu of the selection: what can be done with its workflow (GenerateWorkMenu).</summary>
    Private Sub popWorkflow_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles popWorkflow.Popup
        Try
            Dim items As List(Of String()) = SelectedItems(Not blnClickOnGrid)
            If items.Count = 0 Then Exit Sub
            Dim objInst As Object = DbScalar(If(items(0)(1).StartsWith("FL"), "SELECT WFINSTANCEID FROM CONTAINER WHERE FILEID=@P0", "SELECT WFINSTANCEID FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0"), items(0)(1))
            If objInst IsNot Nothing AndAlso Not IsDBNull(objInst) AndAlso CInt(objInst) > 0 Then
                GenerateWorkMenu(WorkflowMode.InProcess, CStr(objInst))
            Else
                Dim strProfile As String = CStr(DbScalar(If(items(0)(1).StartsWith("FL"), "SELECT PROFID FROM CONTAINER WHERE FILEID=@P0", "SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0"), items(0)(1)) & "").Trim
                GenerateWorkMenu(WorkflowMode.Initiate, strProfile)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Section tabs of a folder "
    ''' <summary>A section tab of a folder: the grid shows the documents of that section ("All": every one).</summary>
    Private Sub tcChild_SelectedPageChanged(ByVal sender As Object, ByVal e As TabPageChangedEventArgs) Handles tcChild.SelectedPageChanged
        Try
            If e.Page Is Nothing OrElse gvActiveView Is Nothing Then Exit Sub
            Dim grid As DevExpress.XtraGrid.GridControl = Nothing
            If e.PrevPage IsNot Nothing AndAlso e.PrevPage.Controls.Count > 0 Then grid = TryCast(e.PrevPage.Controls(0), DevExpress.XtraGrid.GridControl)
            If grid IsNot Nothing AndAlso Not e.Page.Controls.Contains(grid) Then e.Page.Controls.Add(grid)
            Dim strSection As String = CStr(e.Page.Tag & "")
            gvActiveView.ActiveFilterString = If(strSection = "", "", "[TAG] <> 'c' OR [SECTIONID] = '" & strSection.Replace("'", "''") & "'")
            StatusbarDisplay()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Documents dragged onto a section tab: the tab is chosen, so the drop goes into that section.</summary>
    Private Sub tcChild_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles tcChild.DragOver, tcChild.DragEnter
        Dim pt As Point = tcChild.PointToClient(New Point(e.X, e.Y))
        Dim tabs As TabControl = tcChild
        For i As Integer = 0 To tabs.TabCount - 1
            If tabs.GetTabRect(i).Contains(pt) Then
                If tabs.SelectedIndex <> i Then tabs.SelectedIndex = i
                Exit For
            End If
        Next
        e.Effect = If(e.Data.GetDataPresent("MelranexFormat") AndAlso CStr(tcChild.SelectedTabPage.Tag & "") <> "", DragDropEffects.Move, DragDropEffects.None)
    End Sub

    ''' <summary>Documents of the grid dropped on a section tab are moved into that section.</summary>
    Private Sub tcChild_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles tcChild.DragDrop
        Try
            Dim strSection As String = CStr(tcChild.SelectedTabPage.Tag & "")
            If strSection = "" OrElse Not e.Data.GetDataPresent("MelranexFormat") Then Exit Sub
            For Each objPath As Object In arrDragDropList
                Dim strId As String = IO.Path.GetFileName(CStr(objPath)).Trim
                If Not strId.StartsWith("FL") OrElse Not FileFolderRight(strId, MainModule.RIGHT.OVERWRITEANDDELETE) Then Continue For
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET SECTIONID=@S WHERE FILEID=@ID", New ArrayList From {"S", "ID"}, New ArrayList From {strSection, strId})
                Dim intRow As Integer = gvActiveView.LocateByValue("ID", strId)
                If intRow >= 0 Then gvActiveView.SetRowCellValue(intRow, "SECTIONID", strSection)
            Next
            arrDragDropList.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Tips "
    ''' <summary>The grid's tip: the name, description and location of the document under the mouse.</summary>
    Private Sub ToolTipControllerGrid_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipControllerGrid.GetActiveObjectInfo
        Try
            Dim grid As DevExpress.XtraGrid.GridControl = TryCast(e.SelectedControl, DevExpress.XtraGrid.GridControl)
            If grid Is Nothing Then Exit Sub
            Dim view As ColumnView = TryCast(grid.MainView, ColumnView)
            Dim intRow As Integer = -1
            If TypeOf view Is GridView Then
                Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = CType(view, GridView).CalcHitInfo(e.ControlMousePosition)
                If hi.InRow Then intRow = hi.RowHandle
            ElseIf TypeOf view Is LayoutView Then
                Dim hi As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo = CType(view, LayoutView).CalcHitInfo(e.ControlMousePosition)
                If hi.IsValid Then intRow = hi.RowHandle
            End If
            If intRow < 0 OrElse view.Columns("NAME") Is Nothing Then Exit Sub
            Dim strText As String = CStr(view.GetRowCellValue(intRow, "NAME") & "")
            If view.Columns("DESCRIPTION") IsNot Nothing AndAlso CStr(view.GetRowCellValue(intRow, "DESCRIPTION") & "") <> "" Then strText &= vbNewLine & CStr(view.GetRowCellValue(intRow, "DESCRIPTION"))
            If view.Columns("LOCATION") IsNot Nothing AndAlso CStr(view.GetRowCellValue(intRow, "LOCATION") & "") <> "" Then strText &= vbNewLine & CStr(view.GetRowCellValue(intRow, "LOCATION"))
            e.Info = New DevExpress.Utils.ToolTipControlInfo(intRow, strText)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The tree's tip: a folder's notes, else its name.</summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo, ToolTipTreeTop.GetActiveObjectInfo
        Try
            Dim tree As DevExpress.XtraTreeList.TreeList = TryCast(e.SelectedControl, DevExpress.XtraTreeList.TreeList)
            If tree Is Nothing Then Exit Sub
            Dim hi As DevExpress.XtraTreeList.TreeListHitInfo = tree.CalcHitInfo(e.ControlMousePosition)
            If hi.Node Is Nothing Then Exit Sub
            Dim strText As String = CStr(hi.Node.GetValue(0) & "")
            If tree Is TrvTop Then
                strText &= vbNewLine & CStr(hi.Node.GetValue(1) & "")
            ElseIf tree.Columns("NOTES") IsNot Nothing AndAlso CStr(hi.Node("NOTES") & "") <> "" Then
                strText = CStr(hi.Node("NOTES"))
            End If
            e.Info = New DevExpress.Utils.ToolTipControlInfo(hi.Node, strText)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

End Class
