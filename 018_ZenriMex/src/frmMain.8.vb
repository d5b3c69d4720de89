' Keeps the main form's panels in step with whichever tab of tcmain the user switches to. The
' handler finds the active grid on the new page, either directly on it or inside a nested tab
' control's selected page, and records it in gvActiveView and blnthumbnail. It then rebuilds the
' toolbar captions, preview picture, tree focus, status bar texts and module context from the
' page's Tag string. Tags starting with "<" mark special pages, and other tags are matched against
' the PATH field of trvExplorer nodes. Afterwards it reselects captured rows, rebuilds the context
' menu and refreshes the profile panel and viewer. Option Strict Off lets the Object-typed Tags be
' compared directly with strings.
Option Strict Off
Option Explicit On

Imports DVCommon.ModMain
Imports System.IO
Imports EmailLog.clsEmailLog
Imports OpenVault
Imports MelranexBL
Imports MelranexBL.clsDocument
Imports MelranexBL.clsFileFolder
Imports DVCommon.clsFolderLocking
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars
Imports DevExpress.XtraUserDefaults
Imports System.Threading
Imports Microsoft.Win32.TaskScheduler

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on every page change of tcmain and reads and writes shared form state (gvActiveView,
    ''' blnthumbnail, blnClickOnGrid, ActiveTable, preNode, blnSearchThread) that other handlers
    ''' rely on. Most branches end with FillTabPage, so the order matters: the tree focus and module
    ''' context are set first, and the page is filled after them.
    ''' </summary>
    Private Sub tcMain_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcmain.SelectedPageChanged

        ' ctl walks the new page's own controls, and celtest walks the controls of a nested tab
        ' control's selected page when the grid sits one level deeper.
        Dim ctl As Control
        Dim celtest As Control
        ' Stays Nothing unless a branch below captures the grid's selected row handles. The
        ' restore loop after the Select Case skips a Nothing value, so pages that never capture
        ' rows get no reselection.
        Dim intRowSelectedindx() As Integer
        ' Holds the saved workflow option read from user defaults. Its first character chooses the
        ' mode and the rest is passed on as a value.
        Dim wfValue As String

        ' Lets other code change the selected page without running any of the rebuild below.
        If DonotCallSelectChange = True Then
            Exit Sub
        End If
        Try
            ' During logout the tab-specific setup is skipped, but execution still falls through
            ' to the menu, profile and header-width steps after this block.
            If blnLogOut = False Then
                ' No pages means there is no grid, tree path or Tag to work from.
                If tcmain.TabPages.Count = 0 Then
                    Exit Sub
                End If
                '' Search tab into other tab
                If tcmain.TabPages.Count > 1 Then
                    ' Guard for leaving the search page while blnSearchThread is still False.
                    ' Moving to any other page is undone by selecting the previous page again,
                    ' which raises this event once more for the search page. Landing back on the
                    ' search page sets the flag, so a later switch is allowed through.
                    If e.PrevPage.Tag = "<Search>" Then
                        If Not blnSearchThread Then
                            If tcmain.SelectedTabPage.Tag <> "<Search>" Then
                                tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                tcmain.SelectedTabPage = e.PrevPage
                                tcmain.SelectedTabPage.Show()
                                Exit Sub
                            Else
                                blnSearchThread = True  '' Search complete
                            End If
                        End If
                    End If
                End If
                ' Hidden first, so no branch below leaves the document list showing over the page
                ' being set up.
                lbDocuments.Visible = False
                ' gvActiveView ends up pointing at the last qualifying grid found on the page.
                ' Only GridView and LayoutView main views count.
                For Each ctl In e.Page.Controls
                    If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
                        ' A LayoutView main view means thumbnail mode and a GridView means detail
                        ' mode. blnthumbnail then controls the toolbar captions, the print menu
                        ' and whether the bottom preview picture is updated.
                        If TypeOf DirectCast(ctl, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Grid.GridView _
                        Or TypeOf DirectCast(ctl, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                            Me.gvActiveView = DirectCast(ctl, DevExpress.XtraGrid.GridControl).MainView

                            If TypeOf DirectCast(ctl, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                                blnthumbnail = True
                            ElseIf TypeOf DirectCast(ctl, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                                blnthumbnail = False
                            End If
                            ' Tags not starting with "<" are explorer paths. Special pages whose
                            ' grid sits directly on the page fall to the Else branch, which hides
                            ' Back/Forward and the profile panel.
                            If Not e.Page.Tag.ToString.StartsWith("<") Then
                                tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                                tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                                'To set the treeview node for what the related grid tab is opened in different places
                                If trvExplorer.FindNodeByFieldValue("PATH", e.Page.Tag) Is Nothing Then
                                    ' Builds a tree node for the path under the "DV" node and
                                    ' fills the page, so the lookup just below can find it.
                                    SetTreeSearchNode(Getnode("DV"), e.Page.Tag.ToString)
                                    FillTabPage()
                                End If
                                ' The lookup is repeated because SetTreeSearchNode may just have
                                ' created the node. If it still fails, the right panel and print
                                ' menu are left untouched.
                                If Not trvExplorer.FindNodeByFieldValue("PATH", e.Page.Tag) Is Nothing Then

                                    'calling preview after making sure that node selected is not in local folder
                                    If trvExplorer.FindNodeByFieldValue("PATH", e.Page.Tag).RootNode.Tag <> "LC" Then
                                        SetRightPanel()
                                    Else
                                        ' Printing is turned off in thumbnail mode and on in
                                        ' detail mode.
                                        If blnthumbnail Then
                                            objMain.mnuPrint.Enabled = False
                                        Else
                                            objMain.mnuPrint.Enabled = True
                                        End If
                                        If blnthumbnail Then
                                            If blnthumbnail = True Then
                                                visibility_GnrlTb_Bottom()
                                            End If
                                        End If
                                    End If
                                End If
                                ' The toggle button always offers the other mode. Thumbnail mode
                                ' shows image index 13 with the Details caption and hint, and
                                ' detail mode shows index 12 with the Thumbnail caption and hint.
                                ' The menu item caption follows the button.
                                If blnthumbnail Then
                                    tbtnthumbnails.LargeImageIndex = 13
                                    tbtnthumbnails.Caption = My.Resources.Details_Text
                                    tbtnthumbnails.Hint = My.Resources.Details_Hint
                                    mnuThumbnails.Caption = My.Resources.Details_Text
                                Else
                                    tbtnthumbnails.LargeImageIndex = 12
                                    tbtnthumbnails.Caption = My.Resources.Thumbnail_Text
                                    tbtnthumbnails.Hint = My.Resources.Thumbnail_Hint
                                    mnuThumbnails.Caption = My.Resources.Thumbnail_Text
                                End If
                                Try
                                    ' Reads the table from the first control on the page rather
                                    ' than from ctl. If that control is not a grid, or its
                                    ' DataSource is not a DataTable, the cast throws and the
                                    ' second control is tried instead.
                                    ActiveTable = DirectCast(DirectCast(e.Page.Controls.Item(0), DevExpress.XtraGrid.GridControl).DataSource, DataTable)

                                Catch ex As Exception
                                    ActiveTable = DirectCast(DirectCast(e.Page.Controls.Item(1), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                                End Try
                                ' A selection on the grid sets blnClickOnGrid True. Later the menu
                                ' rebuild uses that flag to choose the grid-selection menu over
                                ' the tree-node menu.
                                If gvActiveView.SelectedRowsCount > 0 Then
                                    blnClickOnGrid = True

                                    ' Emptied here so that TabInformation or FillWorkflowBottomTab
                                    ' refills the info tables for the new selection.
                                    dsInfo.Tables.Clear()

                                    ' For these tags the bottom panel is hidden, whatever the
                                    ' bottom-panel menu setting is.
                                    If e.Page.Tag = "MW" Or e.Page.Tag = "MWRA" _
                                        Or e.Page.Tag.ToString() = "WORKFLOW" _
                                        Or e.Page.Tag = "MWPS" Or e.Page.Tag = "MWRL" _
                                        Or e.Page.Tag = "MWPSL" Or e.Page.Tag = "MWFLFD" Then

                                        ShowHideBottomPanel(False, False)
                                    End If

                                    If e.Page.Tag.ToString.StartsWith("WFLOW") Then
                                        ''The scenerio while the workflow tabs shows gridview fill the bottom panel

                                        Try
                                            '' Get the saved option from user defaults
                                            wfValue = CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CUSTOM_PROPERTY_53, Nothing))
                                            ' A value starting with "0" means show all records,
                                            ' and that path runs only when the radio group is not
                                            ' already on its first option. For any other value the
                                            ' text after the first character is applied, so "1X"
                                            ' passes "X" to ctlWFTop_WFValueChanged.
                                            If wfValue.StartsWith("0") Then
                                                If ctlWFTop.rdShowOption.SelectedIndex <> 0 Then
                                                    ctlWFTop_ShowAllRecords()
                                                End If
                                            Else
                                                ctlWFTop_WFValueChanged(wfValue.Substring(1))
                                            End If
                                        Catch ex As Exception
                                            ' Any exception above, including a null setting
                                            ' reaching StartsWith, falls back to the radio group's
                                            ' first option.
                                            ctlWFTop.rdShowOption.SelectedIndex = 0
                                        End Try

                                        ' The cast requires the workflow grid's main view to be a
                                        ' GridView. A LayoutView here throws into the outer Catch.
                                        FillWorkflowBottomTab(DirectCast((DirectCast(ctl, DevExpress.XtraGrid.GridControl)).MainView, DevExpress.XtraGrid.Views.Grid.GridView))
                                    Else

                                        ' For non-workflow grids, focus moves to the grid and the
                                        ' info tab currently selected in TabInfo is refilled.
                                        ctl.Focus()
                                        ctl.[Select]()
                                        TabInformation(TabInfo.SelectedTabPage.Name, "")
                                    End If
                                    ' The focused row's THUMBNAIL cell drives the bottom preview.
                                    ' DBNull always gives the no-preview image and hides the
                                    ' previous/next and open buttons. A Bitmap is shown as it is,
                                    ' and any other value is treated as a byte array for
                                    ' ShowThumbnails. In thumbnail mode the picture is left as it
                                    ' was.
                                    If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL"))) Then
                                        If TypeOf gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL")) Is System.Drawing.Bitmap Then
                                            If Not blnthumbnail Then
                                                Me.pictbtmpanel.Image = DirectCast((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL"))), Image)
                                            End If
                                        Else
                                            If Not blnthumbnail Then
                                                Me.pictbtmpanel.Image = ShowThumbnails(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL")), Byte()))
                                            End If

                                        End If
                                    Else
                                        Me.pictbtmpanel.Image = SetNoPreviewImage()
                                        pnlPrevNext.Visible = False
                                        cmdOpenFile.Visible = False
                                    End If

                                Else
                                    ' With no selected rows, focus goes back to the tree, and the
                                    ' menu rebuild later uses the tree node.
                                    trvExplorer.Focus()
                                    blnClickOnGrid = False

                                    '' This code is specially added for shoeing single clicking the grid and unchecking on row show the datachange the bottom panel
                                    ClearWorkflowBottomTab()
                                End If
                            Else
                                ' A special page with a direct grid gets no history navigation and
                                ' no profile panel.
                                tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                                pnlProfile.Visible = False
                                visibility_GnrlTb_Bottom()
                            End If
                        End If

                    ElseIf TypeOf ctl Is DevExpress.XtraTab.XtraTabControl Then
                        ' Only grids on the nested tab control's currently selected page are
                        ' examined, not those on its hidden pages.
                        For Each celtest In DirectCast(ctl, DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls

                            If TypeOf celtest Is DevExpress.XtraGrid.GridControl Then
                                If TypeOf DirectCast(celtest, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Grid.GridView _
                             Or TypeOf DirectCast(celtest, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                                    gvActiveView = DirectCast(celtest, DevExpress.XtraGrid.GridControl).MainView
                                    If TypeOf DirectCast(celtest, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                                        blnthumbnail = True
                                    ElseIf TypeOf DirectCast(celtest, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                                        blnthumbnail = False
                                    End If
                                    'folder doc search tab file open ... previewing file
                                    If Not e.Page.Tag.ToString.StartsWith("<") Or e.Page.Tag.ToString = "<Search>" Then
                                        ' Unlike the direct-grid branch, no tree node is created
                                        ' when the path is missing; the right-panel update is
                                        ' simply skipped.
                                        If Not trvExplorer.FindNodeByFieldValue("PATH", e.Page.Tag) Is Nothing Then
                                            If trvExplorer.FindNodeByFieldValue("PATH", e.Page.Tag).RootNode.Tag <> "LC" Then
                                                SetRightPanel()
                                            Else
                                                If blnthumbnail Then
                                                    objMain.mnuPrint.Enabled = False
                                                Else
                                                    objMain.mnuPrint.Enabled = True
                                                End If
                                                If blnthumbnail Then
                                                    If blnthumbnail = True Then
                                                        visibility_GnrlTb_Bottom()
                                                    End If
                                                End If
                                            End If
                                        End If

                                        If blnthumbnail Then
                                            tbtnthumbnails.LargeImageIndex = 13
                                            tbtnthumbnails.Caption = My.Resources.Details_Text
                                            tbtnthumbnails.Hint = My.Resources.Details_Hint
                                            mnuThumbnails.Caption = My.Resources.Details_Text
                                        Else
                                            tbtnthumbnails.LargeImageIndex = 12
                                            tbtnthumbnails.Caption = My.Resources.Thumbnail_Text
                                            tbtnthumbnails.Hint = My.Resources.Thumbnail_Hint
                                            mnuThumbnails.Caption = My.Resources.Thumbnail_Text
                                        End If
                                        Try
                                            'If condition to check for folder locking enabled
                                            If TypeOf DirectCast(celtest, Global.DevExpress.XtraGrid.GridControl).DataSource Is DataView Then
                                                ' A DataView source is unwrapped to its Table, so
                                                ' ActiveTable is always a DataTable here.
                                                ActiveTable = CType(DirectCast(celtest, Global.DevExpress.XtraGrid.GridControl).DataSource, DataView).Table
                                            Else
                                                ActiveTable = CType((DirectCast(celtest, DevExpress.XtraGrid.GridControl)).DataSource, DataTable)
                                            End If
                                            ' dsMaster is reduced to just the active table. If Add
                                            ' throws, for example because the table already
                                            ' belongs to another DataSet, the empty Catch leaves
                                            ' tcChild at its previous value.
                                            dsMaster.Tables.Clear()
                                            dsMaster.Tables.Add(ActiveTable)
                                            tcChild = ctl
                                        Catch ex As Exception

                                        End Try


                                        ' The same selection handling as the direct-grid branch,
                                        ' except that the info tab is filled before the preview
                                        ' and the workflow bottom tab is not touched.
                                        If gvActiveView.SelectedRowsCount > 0 Then
                                            celtest.Focus()
                                            celtest.[Select]()
                                            blnClickOnGrid = True
                                            dsInfo.Tables.Clear()
                                            TabInformation(TabInfo.SelectedTabPage.Name, "")

                                            ' Preview rules match the direct-grid branch: DBNull
                                            ' gives no preview, a Bitmap is shown directly and
                                            ' bytes go through ShowThumbnails, and thumbnail mode
                                            ' skips the picture.
                                            If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL"))) Then
                                                If TypeOf gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL")) Is System.Drawing.Bitmap Then
                                                    If Not blnthumbnail Then
                                                        Me.pictbtmpanel.Image = DirectCast((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL"))), Image)
                                                    End If
                                                Else
                                                    If Not blnthumbnail Then
                                                        Me.pictbtmpanel.Image = ShowThumbnails(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL")), Byte()))
                                                    End If

                                                End If
                                            Else
                                                Me.pictbtmpanel.Image = SetNoPreviewImage()
                                                pnlPrevNext.Visible = False
                                                cmdOpenFile.Visible = False
                                            End If

                                        Else
                                            ' Without a selection, focus returns to the tree and
                                            ' blnClickOnGrid is cleared, which drives the menu
                                            ' rebuild further down.
                                            trvExplorer.Focus()
                                            blnClickOnGrid = False
                                        End If
                                    Else
                                        pnlProfile.Visible = False
                                        visibility_GnrlTb_Bottom()
                                    End If
                                End If
                            End If

                        Next
                    End If
                Next

                ' From here the page's Tag picks the module-specific setup. Several cases end with
                ' Exit Sub and so skip the row restore, menu rebuild and profile refresh that
                ' follow.
                Dim selectedTab As String = e.Page.Tag.ToString

                Select Case selectedTab
                    ' The workflow tabs re-enable the Task menu and report the selection count in
                    ' the status bar.
                    Case "WFLOWATM", "WFLOWPBM", "WFLOWMW"
                        mnuTask.Enabled = True
                        If Not gvActiveView Is Nothing AndAlso gvActiveView.RowCount > 0 Then
                            Dim strVal As String = CType(gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0)), String)
                            Dim idx As Integer = 0

                            ' A top ".." row in the first column is left out of the count when it
                            ' is selected. For example, ".." plus two documents all selected gives
                            ' SelectedRowsCount 3 and a caption of "2".
                            If strVal = ".." And gvActiveView.IsRowSelected(0) = True Then
                                idx = gvActiveView.SelectedRowsCount - 1
                            Else
                                idx = gvActiveView.SelectedRowsCount
                            End If

                            BarStaticLeftPane.Caption = idx & " " & My.Resources.App_Total_ObjSelected
                            StatusbarDisplay()
                            idx = 0
                        End If
                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""
                        trvExplorer.Visible = True
                        trvSearch.Visible = False

                        ' The tree's focused node follows the tab, matched by PATH against the
                        ' Tag, so later code that reads trvExplorer.FocusedNode sees the right
                        ' node.
                        If Not trvExplorer.FindNodeByFieldValue("PATH", tcmain.SelectedTabPage.Tag) Is Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag))
                            ''preNode just for focus the explorer node when leave from the profile search/any search node
                            preNode = trvExplorer.FocusedNode
                        End If

                        ' The module context is set before FillTabPage runs.
                        setModuleContext("Explorer")
                        ''Records the selected rows to select them again later
                        intRowSelectedindx = gvActiveView.GetSelectedRows()


                        ' History navigation is shown for workflow tabs, after the selection has
                        ' been captured for the restore loop.
                        tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        FillTabPage()

                    ' The task tree's first three nodes are assumed to be "<Task In>", "<Task
                    ' Out>" and "<Personal>" in that order. Focus is set by index, not by lookup.
                    Case "<Task In>", "<Task Out>", "<Personal>"

                        'To set current node when other tabs are focused.
                        If selectedTab = "<Task In>" Then
                            trvTask.FocusedNode = trvTask.Nodes(0)
                        ElseIf selectedTab = "<Task Out>" Then
                            trvTask.FocusedNode = trvTask.Nodes(1)
                        ElseIf selectedTab = "<Personal>" Then
                            trvTask.FocusedNode = trvTask.Nodes(2)
                        End If
                        mnuTask.Enabled = False
                        setModuleContext("Task")

                        blnFolderSearch = False

                        FillTabPage()

                        ' An empty grid shows the zero-task text; otherwise the row count is
                        ' prefixed, so five rows give "5 " followed by the task-count text. The
                        ' other two status fields are cleared either way.
                        If gvActiveView.RowCount = 0 Then

                            BarStaticLeftPane.Caption = My.Resources.clsTask_TaskCount0
                            barStaticTotal.Caption = ""
                            BarStaticblnk.Caption = ""
                            BarStaticblnk.Hint = ""
                        Else
                            BarStaticLeftPane.Caption = gvActiveView.RowCount & " " & My.Resources.clsTask_TaskCount
                            barStaticTotal.Caption = ""
                            BarStaticblnk.Caption = ""
                            BarStaticblnk.Hint = ""
                        End If
                        LCMenuEnableDisable(2, "T", "S")
                        ' Leaving here also skips the external-filter setup, the row restore and
                        ' the profile refresh below.
                        Exit Sub 'Dont go further. Because this function is for Document tab or any other tab other than Task

                    ' The search page swaps the explorer, top, task and calendar trees for
                    ' trvSearch and collapses the tree header to zero height.
                    Case "<Search>"
                        popCustomizeGridBlank.Enabled = True
                        mnuTask.Enabled = True
                        ' Back, Forward, Up-folder and New-folder all end up hidden on the search
                        ' page.
                        tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        tbtnBack.Visibility = BarItemVisibility.Never
                        tbtnForward.Visibility = BarItemVisibility.Never
                        tbtnUpfolder.Visibility = BarItemVisibility.Never
                        tbtnNewFolder.Visibility = BarItemVisibility.Never
                        setToolBar("Search")
                        strModule = "Search"
                        Me.pnldropzone.Visible = False
                        Me.stdocbarmain.Visible = True
                        Me.stShareLinks.Visible = False
                        tbsubSaveSearch.Visibility = BarItemVisibility.Never
                        blnFolderSearch = False
                        trvExplorer.Visible = False
                        TrvTop.Visible = False
                        pnlCalendar.Visible = False
                        pnlTreeTop.Height = 0
                        trvTask.Visible = False
                        trvSearch.Visible = True

                        SetRightPanel()
                        ' The bottom panel follows the checked state of mnuBtmPnl. When it is
                        ' unchecked, the info splitter is hidden too.
                        If mnuBtmPnl.Checked Then
                            ShowHideBottomPanel(False, True)
                        Else
                            ShowHideBottomPanel(False, False)
                            spiltInfotab.Visible = False
                        End If

                        If blnSaveSearchEnable Then
                            pnlsearchBottom.Visible = True
                            objMain.grpAfterSearch.Visible = True
                        End If

                        ' The search grid is fetched by the control name "gdExplorer". The ICON
                        ' and FLAGICON columns get their repository editors and are made
                        ' read-only.
                        If tcmain.SelectedTabPage.Controls.Count > 0 Then

                            '5242 - In folder search special folder icon extracted.
                            Try

                                gvActiveView = DirectCast(tcmain.SelectedTabPage.Controls.Item("gdExplorer"), Global.DevExpress.XtraGrid.GridControl).MainView
                                gvActiveView.Columns.Item("ICON").ColumnEdit = iconCombo
                                gvActiveView.Columns.Item("ICON").OptionsColumn.AllowEdit = False
                                'Displaying Link Flag icon
                                gvActiveView.Columns.Item("FLAGICON").ColumnEdit = imgFlagRepo
                                gvActiveView.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = False
                            Catch ex As Exception
                                ' If setting up the columns throws, gvActiveView is still
                                ' assigned, so the counting and preview code below have a view to
                                ' work with.
                                gvActiveView = DirectCast(tcmain.SelectedTabPage.Controls.Item("gdExplorer"), Global.DevExpress.XtraGrid.GridControl).MainView
                            End Try


                            ' In thumbnail mode the sort editor takes the second comma-separated
                            ' part of the table's sort string, so "X,Y" gives "Y". A sort string
                            ' without a comma makes the index throw into the outer Catch.
                            sortString = DirectCast(DirectCast(tcmain.SelectedTabPage.Controls.Item("gdExplorer"), DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView.Sort
                            If blnthumbnail Then
                                objMain.tbtnSortBy.EditValue = (sortString.Split(",")(1)).ToUpper
                            End If
                        End If
                        ' Same ".." adjustment as the workflow case. Here the total line uses
                        ' DataRowCount, so 10 data rows with 3 selected show the 10 total and "3 "
                        ' selected.
                        If Not gvActiveView Is Nothing AndAlso gvActiveView.RowCount > 0 Then
                            Dim strVal As String = CType(gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0)), String)
                            Dim idx As Integer = 0

                            If strVal = ".." And gvActiveView.IsRowSelected(0) = True Then
                                idx = gvActiveView.SelectedRowsCount - 1
                            Else
                                idx = gvActiveView.SelectedRowsCount
                            End If


                            If tcmain.SelectedTabPage.Tag = "<Search>" Then
                                ' A search page with no controls shows the zero totals even when
                                ' gvActiveView still refers to an earlier grid.
                                If tcmain.SelectedTabPage.Controls.Count = 0 Then
                                    barStaticTotal.Caption = My.Resources.frmMain_ZereTotObjects
                                    BarStaticLeftPane.Caption = My.Resources.frmMain_ZeroObjSelected
                                Else
                                    barStaticTotal.Caption = My.Resources.App_Total_Objects & gvActiveView.DataRowCount
                                    BarStaticLeftPane.Caption = idx & " " & My.Resources.App_Total_ObjSelected
                                    If idx = 0 Then
                                        BarStaticblnk.Caption = ""
                                    End If
                                End If
                            Else
                                barStaticTotal.Caption = My.Resources.App_Total_Objects & gvActiveView.DataRowCount
                                BarStaticLeftPane.Caption = idx & " " & My.Resources.App_Total_ObjSelected
                            End If
                            idx = 0
                        End If
                        ' The search bottom panels are shown while blnSearchThread is False.
                        If Not blnSearchThread Then
                            pnlsearchBottom.Visible = True
                            pnlSpiltSearchBottom.Visible = True
                        End If
                        ' With rows present, the document bar mode is picked from two flags.
                        ' Thumbnail on the search page gives "SEARCH_THUMBNAIL", and thumbnail
                        ' elsewhere gives "THUMBNAIL". Detail mode gives "SEARCH_DETAIL" or
                        ' "DETAIL" the same way.
                        If gvActiveView.RowCount <> 0 And (tcmain.SelectedTabPage.Controls.Count > 0) Then

                            If blnthumbnail Then
                                tbtnthumbnails.LargeImageIndex = 13
                                tbtnthumbnails.Caption = My.Resources.Details_Text
                                tbtnthumbnails.Hint = My.Resources.Details_Hint
                                mnuThumbnails.Caption = My.Resources.Details_Text
                                If tcmain.SelectedTabPage.Tag = "<Search>" Then
                                    Setstdocbarmain("SEARCH_THUMBNAIL")
                                Else
                                    Setstdocbarmain("THUMBNAIL")
                                End If
                            Else
                                tbtnthumbnails.LargeImageIndex = 12
                                tbtnthumbnails.Caption = My.Resources.Thumbnail_Text
                                tbtnthumbnails.Hint = My.Resources.Thumbnail_Hint
                                mnuThumbnails.Caption = My.Resources.Thumbnail_Text
                                If tcmain.SelectedTabPage.Tag = "<Search>" Then
                                    Setstdocbarmain("SEARCH_DETAIL")
                                Else
                                    Setstdocbarmain("DETAIL")
                                End If
                            End If
                            If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL"))) Then
                                If TypeOf gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL")) Is System.Drawing.Bitmap Then
                                    If Not blnthumbnail Then
                                        Me.pictbtmpanel.Image = DirectCast((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL"))), Image)
                                    End If
                                Else
                                    If Not blnthumbnail Then

                                        Me.pictbtmpanel.Image = ShowThumbnails(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns.Item("THUMBNAIL")), Byte()))
                                    End If

                                End If
                            Else
                                Me.pictbtmpanel.Image = SetNoPreviewImage()
                                pnlPrevNext.Visible = False
                                cmdOpenFile.Visible = False
                            End If
                        Else
                            ' An empty result or an empty page always shows the no-preview image
                            ' and hides the navigation and open buttons.
                            Me.pictbtmpanel.Image = SetNoPreviewImage()
                            pnlPrevNext.Visible = False
                            cmdOpenFile.Visible = False
                        End If
                        ''Records the selected rows to select them again later
                        intRowSelectedindx = gvActiveView.GetSelectedRows()
                        ' With captured selected rows the grid-selection menu is built; otherwise
                        ' the menu is built with no node, using the "F" mode argument.
                        If tcmain.SelectedTabPage.Controls.Count > 0 Then

                            If intRowSelectedindx.Length > 0 Then
                                GridSelectionMenu(False, "F", "N", False)
                            Else
                                MenuOnKeyUp(Nothing, "F")
                            End If
                        Else
                            MenuOnKeyUp(Nothing, "F")
                        End If
                        objMain.tbtnExtFilter.Visibility = BarItemVisibility.Always
                        pnlWFtoolbar.Visible = False
                        pnlSharedSpace.Visible = False
                    ' A new tab resets the form to an empty state. The toggle offers Thumbnail,
                    ' the status counts read zero, the profile panel is cleared and locked, and
                    ' the note window is detached with FileFolderId "-1". The bottom and workflow
                    ' tabs are cleared, and the document viewer shows no preview with the PDF
                    ' viewer hidden.
                    Case "<New Tab>"
                        tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        mnuTask.Enabled = True

                        ' Reset to the thumbnail as in new tab the form is showing thumbnails and thumbnails are enables
                        tbtnthumbnails.LargeImageIndex = 12
                        tbtnthumbnails.Caption = My.Resources.Thumbnail_Text
                        tbtnthumbnails.Hint = My.Resources.Thumbnail_Hint
                        mnuThumbnails.Caption = My.Resources.Thumbnail_Text
                        stdocbarmain.Visible = True
                        Setstdocbarmain("DETAIL")
                        LCMenuEnableDisable(2, "E", "S")
                        objMain.tbtnExtFilter.Visibility = BarItemVisibility.Never
                        'folder icon showing on Name after coming from newtab.
                        BarStaticLeftPane.Caption = My.Resources.frmMain_ZeroObjSelected
                        barStaticTotal.Caption = My.Resources.frmMain_ZereTotObjects
                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""
                        objMain.ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
                        objMain.ProfPropRightPanel.clear_PropGrid()
                        objMain.grpProfile.Text = My.Resources.Profile_Text
                        objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, My.Resources.Profile_Text)
                        objMain.cmdsaveprof.Visible = False
                        objMain.cmdEditProfile.Image = My.Resources.editProfile
                        objMain.cmdEditProfile.ToolTip = My.Resources.Profile_Hint
                        objMain.cmdcancelprof.Visible = False

                        objMain.ProfPropRightPanel.AllowEdit = False
                        objMain.ProfPropRightPanel.Show_lkpProfile = False
                        objMain.cmdEditProfile.Enabled = False

                        objMain.DocNoteWindow.Notes = ""
                        objMain.DocNoteWindow.FileFolderId = "-1"
                        ClearBottomTabs()
                        ClearWorkflowBottomTab()
                        DisableTaskMenu()
                        DvDocViewer.Visible = True
                        DvPDFViewer1.Visible = False
                        DvDocViewer.SetNoPreview(False)
                        DvPDFViewer1.setnopreview(True)
                        stShareLinks.Visible = False
                        stTasks.Visible = False 'No tasks bar in main new tab.
                        stdCalendar.Visible = False
                        pnlCalendar.Visible = False
                        pnlWFtoolbar.Visible = False
                        pnlSharedSpace.Visible = False
                        ' Returning here skips the row restore, menu rebuild and profile refresh,
                        ' which would otherwise act on a page with no grid.
                        Exit Sub
                    ' The dashboard, calendar and shared-space pages only set their module
                    ' context, sync the tree focus to the Tag and fill the page.
                    Case "<Dashboard>"

                        setModuleContext("Dashboard")
                        '' Focus node carry forward to other tab
                        If Not trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag) Is Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag))
                            ''preNode just for focus the explorer node when leave from the profile search/any search node
                            preNode = trvExplorer.FocusedNode
                        End If

                        FillTabPage()
                        Exit Sub
                    Case "Calendar"
                        Me.pnlCalendar.Visible = True
                        ' setModuleContext("Calendar") runs both before and after the tree-focus
                        ' sync. The toolbar is then set to the Explorer layout after the page is
                        ' filled.
                        setModuleContext("Calendar")
                        '' Focus node carry forward to other tab
                        If Not trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag) Is Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag))
                            ''preNode just for focus the explorer node when leave from the profile search/any search node
                            preNode = trvExplorer.FocusedNode
                        End If
                        setModuleContext("Calendar")
                        FillTabPage()
                        setToolBar("Explorer")
                        Exit Sub
                    Case "SHAREDSPACE"
                        setModuleContext("SHAREDSPACE")
                        '' Focus node carry forward to other tab
                        If Not trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag) Is Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag))
                            ''preNode just for focus the explorer node when leave from the profile search/any search node
                            preNode = trvExplorer.FocusedNode
                        End If
                        FillTabPage()
                        Exit Sub
                    ' Any other tag is treated as an explorer folder page. It gets the same
                    ' selection count and tree sync as the workflow case, then a module context
                    ' chosen from the focused node.
                    Case Else
                        mnuTask.Enabled = True
                        If Not gvActiveView Is Nothing AndAlso gvActiveView.RowCount > 0 Then
                            Dim strVal As String = CType(gvActiveView.GetRowCellValue(0, gvActiveView.Columns(0)), String)
                            Dim idx As Integer = 0

                            If strVal = ".." And gvActiveView.IsRowSelected(0) = True Then
                                idx = gvActiveView.SelectedRowsCount - 1
                            Else
                                idx = gvActiveView.SelectedRowsCount
                            End If

                            BarStaticLeftPane.Caption = idx & " " & My.Resources.App_Total_ObjSelected
                            StatusbarDisplay()
                            idx = 0
                        End If
                        BarStaticblnk.Caption = ""
                        BarStaticblnk.Hint = ""
                        trvExplorer.Visible = True
                        trvSearch.Visible = False
                        If Not trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag) Is Nothing Then
                            trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("PATH", Me.tcmain.SelectedTabPage.Tag))
                            ''preNode just for focus the explorer node when leave from the profile search/any search node
                            preNode = trvExplorer.FocusedNode
                        End If

                        ' The focused node's Tag, as synced just above, picks the context. "MWPS"
                        ' and "MWPSL" give PUBLICSHARE, "MWSR" gives SIGNREQUEST, "MWRL" gives
                        ' REQUESTLINK and "SHAREDSPACE" gives SHAREDSPACE. Every other Tag gives
                        ' Explorer.
                        If trvExplorer.FocusedNode.Tag = "MWPS" Or trvExplorer.FocusedNode.Tag = "MWPSL" Then
                            setModuleContext("PUBLICSHARE")
                        ElseIf trvExplorer.FocusedNode.Tag = "MWSR" Then
                            setModuleContext("SIGNREQUEST")
                        ElseIf trvExplorer.FocusedNode.Tag = "MWRL" Then
                            setModuleContext("REQUESTLINK")
                        ElseIf trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                            setModuleContext("SHAREDSPACE")
                        Else
                            setModuleContext("Explorer")
                        End If
                        ''Records the selected rows to select them again later (the window's first tab,
                        ' added by its load, comes before any grid: as the counts above, it has none)
                        If Not gvActiveView Is Nothing Then intRowSelectedindx = gvActiveView.GetSelectedRows()

                        tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                        FillTabPage()

                        ' Pages under the "LC" root never show the profile panel after the page is
                        ' filled.
                        If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                            pnlProfile.Visible = False
                        End If

                End Select

                ' Only reached by the workflow, search and folder cases. The external filter
                ' button is shown, and its filter reset, for the search page and for focused nodes
                ' tagged "DR", "MWRAC", "MWRAN", "MWRAA" or "MWCO", or starting with "FD". All
                ' others hide it.
                If tcmain.SelectedTabPage.Tag = "<Search>" Or trvExplorer.FocusedNode.Tag = "DR" _
                    Or trvExplorer.FocusedNode.Tag = "MWRAC" Or trvExplorer.FocusedNode.Tag = "MWRAN" _
                    Or trvExplorer.FocusedNode.Tag = "MWRAA" Or trvExplorer.FocusedNode.Tag = "MWCO" _
                    Or trvExplorer.FocusedNode.Tag.ToString.StartsWith("FD") Then
                    objMain.tbtnExtFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    objMain.ResetExtFilter()
                Else
                    objMain.tbtnExtFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
            End If

            ' Reselects the captured row handles. Any handle at or above the current RowCount is
            ' skipped, and focus lands on the last one applied. With {0, 4, 7} and 5 rows, rows 0
            ' and 4 are selected and row 4 is focused.
            If Not intRowSelectedindx Is Nothing Then
                For Each strValue As Integer In intRowSelectedindx
                    If strValue < gvActiveView.RowCount Then
                        gvActiveView.SelectRow(CInt(strValue))
                        gvActiveView.FocusedRowHandle = strValue
                    End If
                Next
            End If

            ' Only explorer-path pages get their context menu rebuilt here, based on
            ' blnClickOnGrid from the grid loop. Without a grid selection the menu comes from the
            ' focused tree node. With one, "LC" pages use ClickOnLocalGrid and others use the
            ' grid-selection menu.
            If Not e.Page.Tag.ToString.StartsWith("<") Then

                If Not blnClickOnGrid Then
                    MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                Else
                    If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                        ClickOnLocalGrid()
                    Else
                        GridSelectionMenu(False, "E", "N", False)
                    End If
                End If

            End If

            ' Without a focused tree node, the profile refresh and header resize below are
            ' skipped.
            If (trvExplorer.FocusedNode Is Nothing) Then
                Exit Sub
            End If
            If (tcmain.SelectedTabPage.Tag <> "<New Tab>") Then
                ' The search page refreshes the profile panel and viewer only when its grid has
                ' rows. Otherwise the profile lookup, edit button, property grid and bottom tabs
                ' are reset to their empty state.
                If tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If Not Me.gvActiveView Is Nothing AndAlso objMain.tcmain.SelectedTabPage.Controls.Count > 0 AndAlso Me.gvActiveView.RowCount > 0 Then
                        ShowRightPanelProfile()
                        ShowDocumentViewer("")
                    Else
                        objMain.ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
                        Me.cmdEditProfile.Enabled = False
                        Me.cmdEditProfile.Image = My.Resources.editProfile
                        Me.cmdEditProfile.ToolTip = My.Resources.Profile_Hint
                        Me.ProfPropRightPanel.AllowEdit = False
                        Me.grpProfile.Text = My.Resources.Profile_Text
                        objMain.ProfPropRightPanel.clear_PropGrid()
                        ClearBottomTabs()
                    End If
                ElseIf Not (trvExplorer.FocusedNode.RootNode.Tag = "LC" Or trvExplorer.FocusedNode.Tag = "MWPS" _
                  Or trvExplorer.FocusedNode.Tag = "MWRL" Or trvExplorer.FocusedNode.Tag = "MWPSL") Then    'If user right-click on grid and check profile panel is visible then below line will issue
                    If Not Me.gvActiveView Is Nothing AndAlso objMain.tcmain.SelectedTabPage.Controls.Count > 0 Then
                        ShowRightPanelProfile()
                        ShowDocumentViewer("")
                    End If
                End If
            End If
            ' Runs last, after FillTabPage may have changed the page headers.
            SetTabPageHeaderWidth()


        Catch ex As Exception
            ' Any failure in the handler is logged in full. It is also shown to the user only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

End Class
