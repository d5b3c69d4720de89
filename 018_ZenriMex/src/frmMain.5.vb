' FillTabPage fills the selected tab of tcmain with the content for the node focused in
' trvExplorer (or trvTask), chosen by strModule. A call first closes any open workflow process
' form and resets the share-link toolbar. A per-module Select then either reuses a tab that
' already shows the node, which may end the call early, or clears the current tab. Afterwards the
' matching builder (clsGrid.FillGrid, clsWorkflow, clsTask or FillSchedulerAppointment) refills
' the tab and is registered with AddHashTable. gvActiveView, ActiveTable, blnthumbnail, trackvalue
' and preNode are then set for the rest of the form. The flag blnFilltab keeps nested calls out,
' and the Finally block resets the flags and closes the single SQL connection opened per call.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraDataLayout
Imports System.Resources
Imports Microsoft.VisualBasic.CompilerServices
Imports DVCommon
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.Docs.Model
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports DevExpress.LookAndFeel.DesignService
Imports MelranexBL
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Most branches read trvExplorer.FocusedNode and its PATH column, so a node must be focused
    ''' before this is called. The Task module reads trvTask.FocusedNode instead. Results are left
    ''' in form-level state rather than returned.
    ''' </summary>
    Public Sub FillTabPage()
        'Reset treelist if workflow process form is open while clicking on treelist node
        Dim objNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' Closing the process form and setting its reference to Nothing means the same check on
        ' the WFLOW path further down finds nothing left to close. Both viewers are put back to
        ' their no-preview state so they no longer show the closed form's document.
        If Not (frmWFPrc Is Nothing) Then
            frmWFPrc.Close()
            frmWFPrc.Dispose()
            frmWFPrc = Nothing
            Bar1.Visible = False
            If DvDocViewer.Visible = True Then
                DvDocViewer.SetNoPreview(False)
            End If
            If DvPDFViewer1.IsShowingNoPreview = False Then
                DvPDFViewer1.setnopreview(True)
            End If
        End If

        ' ctlGrid starts as a plain Control so it is never Nothing. Each module then points it at
        ' the grid of the tab it works on.
        Dim ctlGrid As New Control()
        ' blnFilltab is set True before the Try and cleared in Finally. A call made while a fill
        ' is still running therefore skips the whole body.
        If blnFilltab = False Then
            ' When the tab hosts a child tab control named tcchild, the grid is the first control
            ' on that child's selected page. Otherwise it is the tab's own first control.
            If (tcmain.SelectedTabPage.Controls.ContainsKey("tcchild")) Then
                ctlGrid = CType(CType(tcmain.SelectedTabPage.Controls.Item(tcChild.Name), XtraTabControl).SelectedTabPage.Controls(0), GridControl)
            ElseIf (tcmain.SelectedTabPage.Controls.Count > 0) Then
                ctlGrid = tcmain.SelectedTabPage.Controls(0)
            End If
            Dim objSql As clsSQLDBOperation = Nothing
            ' The share-link toolbar is reset only outside the PUBLICSHARE module. flg records
            ' whether any open tab is tagged MWPS.
            If Not (strModule = "PUBLICSHARE") Then
                Dim flg As Boolean = False
                For Each tb As XtraTabPage In tcmain.TabPages
                    If tb.Tag = "MWPS" Then
                        flg = True
                    End If
                Next
                ' With no MWPS tab open, the link buttons go back to their default caption and
                ' enabled state.
                If Not flg Then
                    tbtnShowExpiredlinks.Caption = My.Resources.tbtnShowExpiredlinksCaption1
                    RepositoryItemHyperLinkEdit1.Caption = My.Resources.tbtnShowExpiredlinksCaption1
                    tbtnResendLink.Enabled = True
                    tbtnEditLink.Enabled = True
                    tbtnExpireLink.Enabled = True
                    tbtnReportSharelink.Enabled = True
                    ' The net effect is that the delete-link button is hidden for every focused
                    ' node except one tagged SHAREDSPACE. For that node its current visibility is
                    ' kept.
                    If trvExplorer.FocusedNode.Tag = "MWSR" Then
                        tbtnDelShareLink.Visibility = BarItemVisibility.Never
                    Else
                        If Not trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                            tbtnDelShareLink.Visibility = BarItemVisibility.Never
                        End If
                    End If
                Else
                    ' The reset is only needed when the selected tab is the MWPS one and the
                    ' focused node's tag starts with FD or DR. In that case the loop looks for an
                    ' open tab that already belongs to that node.
                    If tcmain.SelectedTabPage.Tag = "MWPS" And flg = True Then
                        If trvExplorer.FocusedNode.Tag.ToString.StartsWith("FD") Or trvExplorer.FocusedNode.Tag.ToString.StartsWith("DR") Then
                            Dim flg1 As Boolean = False
                            For Each tb As XtraTabPage In tcmain.TabPages
                                ' A node tagged exactly DR is matched through its second column,
                                ' and an FD-prefixed node through its full tag. A tag that starts
                                ' with DR but is longer matches neither test, so flg1 stays False
                                ' and the buttons are reset.
                                If trvExplorer.FocusedNode.Tag = "DR" Then
                                    If tb.Tag = trvExplorer.FocusedNode(1) Then
                                        flg1 = True
                                    End If
                                ElseIf trvExplorer.FocusedNode.Tag.ToString.StartsWith("FD") Then
                                    If tb.Tag = trvExplorer.FocusedNode.Tag.ToString Then
                                        flg1 = True
                                    End If
                                End If
                            Next
                            If flg1 = False Then
                                tbtnShowExpiredlinks.Caption = My.Resources.tbtnShowExpiredlinksCaption1
                                RepositoryItemHyperLinkEdit1.Caption = My.Resources.tbtnShowExpiredlinksCaption1
                                tbtnResendLink.Enabled = True
                                tbtnEditLink.Enabled = True
                                tbtnExpireLink.Enabled = True
                                tbtnReportSharelink.Enabled = True
                                tbtnDelShareLink.Visibility = BarItemVisibility.Never
                            End If
                        End If
                    End If
                End If
            End If
            ' The guard is set outside the Try so that the Finally clears it on every exit,
            ' including each Exit Sub below.
            blnFilltab = True

            Try
                Dim index As Integer
                ' One clsSQLDBOperation serves every query in this call, and the Finally closes
                ' its connection.
                objSql = New clsSQLDBOperation(connectionString)
                Select Case strModule
                    Case "Explorer"
                        ' Saved filter text is kept only while the focused node stays under the
                        ' same root. Moving under any root other than WORKFLOW clears the WF
                        ' filter memory, and any root other than DV clears the GV filter memory.
                        If Not trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                            WFLastFilterPanelText = ""
                            WFLastFindFilterText = ""
                            WFLastFindFilterVisible = False
                        End If
                        If Not trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                            GVLastFilterPanelText = ""
                            GVLastFindFilterText = ""
                            GVLastFindFilterVisible = False
                        End If
                        mnuSubRightPanel.Enabled = True
                        mnuSubArrangeIcon.Enabled = True
                        mnuShowDocViewer.Enabled = True

                        objNode = trvExplorer.FocusedNode
                        SetRightPanel()

                        ' For these tags the document panels, splitters and related menu items are
                        ' all turned off. MWPS, MWRL and MWSR nodes swap the document status bar
                        ' for the share-links one.
                        If objNode.Tag = "MW" Or objNode.Tag = "MWRA" Or objNode.Tag = "MWPS" Or _
                           objNode.Tag = "MWRL" Or objNode.Tag = "WORKFLOW" Or objNode.Tag = "MWPSL" Or objNode.Tag = "MWSR" Or objNode.Tag = "MWFLFD" Then
                            ShowHideBottomPanel(False, False)
                            DockPanelProfile.Visible = False
                            pnlDocView.Visible = False
                            If objNode.Tag = "MWPS" Or objNode.Tag = "MWRL" Or objNode.Tag = "MWSR" Then
                                stdocbarmain.Visible = False
                                stShareLinks.Visible = True
                            Else
                                stShareLinks.Visible = False
                            End If
                            spiltright.Visible = False
                            splitDocPrev.Visible = False
                            mnuSubRightPanel.Enabled = False
                            mnuSubArrangeIcon.Enabled = False
                            mnuShowDocViewer.Enabled = False

                        Else
                            ' Otherwise the bottom panel is only touched when its menu item is
                            ' checked. WFLOW nodes pass True as the first argument.
                            If mnuBtmPnl.Checked = True Then
                                If objNode.Tag.ToString.StartsWith("WFLOW") Then
                                    ShowHideBottomPanel(True, True)
                                Else
                                    ShowHideBottomPanel(False, True)
                                End If
                            End If
                        End If

                        ' This is the reuse path, taken when selectTabPage reports True for the
                        ' node's PATH and no folder search is running. If the code falls through
                        ' this block without an Exit Sub, it reaches the dispose-and-rebuild step
                        ' after the Select.
                        If Not blnFolderSearch AndAlso selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = True Then
                            If trvExplorer.FocusedNode.RootNode.Tag = "DV" Or trvExplorer.FocusedNode.RootNode.Tag = "MW" Then
                                ' htTabCollection is keyed by the file name of the tab tag under
                                ' DV and MW roots, and by the full tag under WORKFLOW. This
                                ' matches the keys AddHashTable receives when the tab is built. A
                                ' True entry marks the tab for a rebuild: the entry is flipped and
                                ' Exit Select drops straight to the rebuild.
                                If htTabCollection.ContainsKey(IO.Path.GetFileName(tcmain.SelectedTabPage.Tag)) Then
                                    If htTabCollection(IO.Path.GetFileName(tcmain.SelectedTabPage.Tag)) = True Then
                                        ' The entry is stored as the string "FALSE". Under late
                                        ' binding that string converts to Boolean False when
                                        ' compared, so "FALSE" = True evaluates False and the tab
                                        ' is not rebuilt again on the next visit.
                                        htTabCollection(IO.Path.GetFileName(tcmain.SelectedTabPage.Tag)) = "FALSE"
                                        DisposePicture(tcmain.SelectedTabPage)
                                        Exit Select
                                    End If
                                End If
                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                                If htTabCollection.ContainsKey(tcmain.SelectedTabPage.Tag) Then
                                    If htTabCollection(tcmain.SelectedTabPage.Tag) = True Then
                                        htTabCollection(tcmain.SelectedTabPage.Tag) = "FALSE"
                                        DisposePicture(tcmain.SelectedTabPage)
                                        Exit Select
                                    End If
                                End If
                            End If

                            ' The name is upper-cased with the Cl_En culture so the tcchild test
                            ' does not depend on the case used when the child tab control was
                            ' named.
                            If tcmain.SelectedTabPage.Controls.Item(0).Name.ToUpper(Cl_En) = "TCCHILD" Then
                                ctlGrid = CType(CType(tcmain.SelectedTabPage.Controls.Item("tcchild"), XtraTabControl).SelectedTabPage.Controls(0), GridControl)
                            Else
                                ctlGrid = tcmain.SelectedTabPage.Controls(0)
                            End If
                            ' A Calendar tab holds no grid, so the view settings and ActiveTable
                            ' are left untouched for it.
                            If Not objNode.Tag = "Calendar" Then
                                ''''''To reset the summary throws an exception on button clicking
                                If TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                                    ' Detail view: the thumbnail-only buttons are hidden, and the
                                    ' ICON column is fixed at 37 pixels under WORKFLOW or 25
                                    ' elsewhere, with a read-only icon editor. Grids under WFLOW
                                    ' nodes skip the FLAGICON image editor.
                                    gvActiveView = CType(ctlGrid, GridControl).MainView
                                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never
                                    Setstdocbarmain("DETAIL")


                                    If gvActiveView.Columns.Count > 0 Then

                                        If trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                                            gvActiveView.Columns("ICON").Width = 37
                                        Else
                                            gvActiveView.Columns("ICON").Width = 25
                                        End If
                                        gvActiveView.Columns("ICON").OptionsColumn.AllowSize = False
                                        gvActiveView.Columns("ICON").ColumnEdit = iconCombo
                                        gvActiveView.Columns("ICON").OptionsColumn.AllowEdit = False
                                        If Not trvExplorer.FocusedNode.Tag.ToString.StartsWith("WFLOW") And gvActiveView.Columns.Contains(gvActiveView.Columns("FLAGICON")) Then
                                            gvActiveView.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                                            gvActiveView.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                                        End If


                                    End If


                                ElseIf TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Always
                                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Always
                                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Always
                                    Setstdocbarmain("THUMBNAIL")

                                    ' Thumbnail view: the sort box shows the data source's Sort
                                    ' string with its first four characters dropped and the rest
                                    ' upper-cased. For example, a 10-character sort string yields
                                    ' its last six characters.
                                    Dim strOrderBy As String
                                    If (TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource Is System.Data.DataView) Then
                                        strOrderBy = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, System.Data.DataView).Sort
                                    ElseIf TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource Is DataTable Then
                                        strOrderBy = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, System.Data.DataTable).DefaultView.Sort
                                    End If


                                    ' If the data source is neither a DataView nor a DataTable,
                                    ' strOrderBy stays Nothing. VB treats Nothing as equal to
                                    ' String.Empty, so DefaultSortString is shown.
                                    If Not strOrderBy = String.Empty Then
                                        tbtnSortBy.EditValue = strOrderBy.Substring(4).ToUpper
                                    Else
                                        tbtnSortBy.EditValue = DefaultSortString
                                    End If

                                End If

                                ' A DataView source is copied into a new table by ToTable, while a
                                ' DataTable source is shared directly. Changes made through
                                ' ActiveTable therefore reach the grid only in the DataTable case.
                                If (TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource Is DataView) Then
                                    ActiveTable = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, System.Data.DataView).ToTable
                                ElseIf TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource Is DataTable Then
                                    ActiveTable = DirectCast(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, System.Data.DataTable)
                                End If

                            End If
                            preNode = trvExplorer.FocusedNode
                            Dim strTemp As String = IO.Path.GetFileName(CType(objNode.Item("PATH"), String))

                            ' This picks detail or thumbnail view from the user's TH0000 row in
                            ' FOLDERSETTING. The node tagged DV uses the row with no folder; nodes
                            ' under a DV root use the row keyed by the file name of their PATH.
                            If trvExplorer.FocusedNode.Tag = "DV" Then
                                ' Single quotes in the user id are doubled so the value stays
                                ' inside the SQL string literal.
                                index = CType(objSql.cmdExecuteScalar("SELECT ORDERID FROM FOLDERSETTING WHERE FOLDERID IS NULL AND USERID='" & Replace(strUserId, "'", "''") & "' AND PROPERTYID='TH0000'", False), Integer)
                                ' -1 falls back to the USERDEFAULT setting, where 0 means detail
                                ' and anything else means thumbnail. A value of 200 or more means
                                ' detail, and any other value means thumbnail with that value as
                                ' the zoom. For example, 120 gives thumbnail at zoom 120, while
                                ' 250 gives detail.
                                If index = -1 Then
                                    If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.USERDEFAULT, Nothing)) = 0 Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If
                                ElseIf index >= 200 Then
                                    blnthumbnail = False
                                Else
                                    blnthumbnail = True
                                End If

                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                                index = CType(objSql.cmdExecuteScalar("SELECT ORDERID FROM FOLDERSETTING WHERE FOLDERID='" & Replace(strTemp, "'", "''") & "'AND USERID='" & Replace(strUserId, "'", "''") & "' AND PROPERTYID='TH0000'", False), Integer)
                                If index = -1 Then
                                    If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.USERDEFAULT, Nothing)) = 0 Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If

                                ElseIf index >= 200 Then
                                    blnthumbnail = False
                                Else
                                    blnthumbnail = True
                                End If

                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "MW" And objNode.Tag <> "Calendar" Then

                                If TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                                    blnthumbnail = True

                                ElseIf TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                                    blnthumbnail = False
                                End If

                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                                '***For Thumbnail does not initiaited from visibility_GnrlTb_Bottom (base code)
                                'Instead initiated in following line.
                                blnthumbnail = False
                            End If

                            ' The stored order id becomes the zoom. A value of -1, or detail mode,
                            ' uses 75 instead; for example, a DV folder that falls back to
                            ' USERDEFAULT = 1 gets thumbnail at 75.
                            If (blnthumbnail = True) Then
                                If Not index = -1 Then
                                    trackvalue = index
                                    tbZoomtbview.EditValue = trackvalue
                                Else
                                    trackvalue = 75
                                    tbZoomtbview.EditValue = trackvalue
                                End If
                            Else
                                trackvalue = 75
                            End If

                            ' When REFRESH_DOCVIEWER is 0 the reused tab is left as it is and the
                            ' call ends, with Finally still running. Any other value continues
                            ' past the Select, so the reused tab is disposed and rebuilt anyway.
                            If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.REFRESH_DOCVIEWER, Nothing) = 0 Then
                                Exit Sub
                            End If

                        Else
                            ' No tab shows this node, so the selected tab's current content is
                            ' dropped from the hash table and its picture released. Tabs whose tag
                            ' starts with "<" are skipped. Errors here are ignored so the rebuild
                            ' below still runs.
                            If Not tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") Then
                                Try
                                    RemoveHashTable(IO.Path.GetFileName(CType(tcmain.SelectedTabPage.Tag, String)))
                                    DisposePicture(tcmain.SelectedTabPage)
                                Catch
                                End Try
                            End If
                            If trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                                preNode = trvExplorer.FocusedNode
                            End If
                        End If

                    ' The last tab page acts as the blank tab for new content. When
                    ' OpenFolderInNewTab is set and no tab matches, that last tab is selected; a
                    ' fresh blank one is appended further down.
                    Case "PUBLICSHARE"
                        mnuSubRightPanel.Enabled = True
                        mnuSubArrangeIcon.Enabled = True
                        mnuShowDocViewer.Enabled = True
                        If OpenFolderInNewTab = True Then
                            If selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = False Then
                                tcmain.SelectedTabPage = tcmain.TabPages.Item(tcmain.TabPages.Count - 1)
                            End If
                        End If
                        objNode = trvExplorer.FocusedNode
                        ShowHideBottomPanel(False, False)
                        DockPanelProfile.Visible = False
                        pnlDocView.Visible = False
                        spiltright.Visible = False
                        splitDocPrev.Visible = False
                        mnuSubRightPanel.Enabled = False
                        mnuSubArrangeIcon.Enabled = False
                        mnuShowDocViewer.Enabled = False

                        blnthumbnail = False
                        If tcmain.SelectedTabPage.Controls.Count > 0 Then
                            ctlGrid = tcmain.SelectedTabPage.Controls(0)
                        End If
                        ' An existing share tab is kept unless blnrefillshare asks for a refill.
                        ' Because And does not short-circuit, selectTabPage is called here in both
                        ' cases.
                        If selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = True And blnrefillshare = False Then
                            Exit Sub
                        End If

                    Case "Task"
                        ' The task tab key is the first column text up to any "(" trimmed and
                        ' wrapped in angle brackets; for example, "Inbox (5)" becomes "<Inbox>".
                        ' If no tab matches, the blank last tab is selected, unless the current
                        ' tab is already a "<" tab other than "<Search>". In that case the current
                        ' tab is refilled in place.
                        If Not selectTabPage("<" & trvTask.FocusedNode(0).ToString.Substring(0, IIf(trvTask.FocusedNode(0).ToString.IndexOf("(") = -1, trvTask.FocusedNode(0).ToString.Length, trvTask.FocusedNode(0).ToString.IndexOf("("))).Trim & ">") AndAlso (Not tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") Or (tcmain.SelectedTabPage.Tag.ToString = "<Search>")) Then
                            tcmain.SelectedTabPage = tcmain.TabPages.Item(tcmain.TabPages.Count - 1)
                        End If
                        Dim ctlobj As Control
                        Dim intL As Int16
                        ' Controls are removed from the highest index down so each removal leaves
                        ' the indexes still to visit unchanged.
                        For intL = CType(tcmain.SelectedTabPage.Controls.Count - 1, Int16) To 0 Step -1
                            ctlobj = tcmain.SelectedTabPage.Controls.Item(intL)
                            tcmain.SelectedTabPage.Controls.Remove(ctlobj)
                        Next
                        DockPanelProfile.Visible = False
                        pnlDocView.Visible = False
                        spiltright.Visible = False
                        splitDocPrev.Visible = False
                        PnlBottom.Visible = False
                        spiltInfotab.Visible = False
                        pnlProfile.Visible = False
                        mnuSubRightPanel.Enabled = False
                        mnuSubArrangeIcon.Enabled = False
                        mnuShowDocViewer.Enabled = False
                        mnuSelectAll.Enabled = False
                        mnuTask.Enabled = False

                    ' An existing search tab with content is only re-bound to gvActiveView and
                    ' ActiveTable and is not rebuilt.
                    Case "Search"
                        SetRightPanel()
                        pnlTab.Visible = True
                        If selectTabPage("<Search>") Then
                            If tcmain.SelectedTabPage.Controls.Count > 0 Then
                                ctlGrid = tcmain.SelectedTabPage.Controls(0)
                                gvActiveView = CType(ctlGrid, GridControl).MainView
                                ActiveTable = CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource
                                Exit Sub
                            End If
                        End If

                    ' Like Task, this clears the selected tab, or the blank last tab when the
                    ' folder has no tab yet, and turns off all document panels and related menus.
                    Case "Dashboard"
                        If OpenFolderInNewTab = True Then
                            If selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = False Then
                                tcmain.SelectedTabPage = tcmain.TabPages.Item(tcmain.TabPages.Count - 1)
                            End If
                        End If
                        Dim ctlObj As Control
                        Dim intC As Int16

                        For intC = CType(tcmain.SelectedTabPage.Controls.Count - 1, Int16) To 0 Step -1
                            ctlObj = tcmain.SelectedTabPage.Controls.Item(intC)
                            tcmain.SelectedTabPage.Controls.Remove(ctlObj)
                        Next
                        DockPanelProfile.Visible = False
                        pnlDocView.Visible = False
                        spiltright.Visible = False
                        splitDocPrev.Visible = False
                        PnlBottom.Visible = False
                        spiltInfotab.Visible = False
                        pnlProfile.Visible = False
                        mnuSubRightPanel.Enabled = False
                        mnuSubArrangeIcon.Enabled = False
                        mnuShowDocViewer.Enabled = False
                        mnuSelectAll.Enabled = False
                        mnuTask.Enabled = False

                    Case "Calendar"
                        objNode = trvExplorer.FocusedNode
                        ShowHideBottomPanel(False, False)
                        If selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = False Then
                            If OpenFolderInNewTab = True Then
                                tcmain.SelectedTabPage = tcmain.TabPages.Item(tcmain.TabPages.Count - 1)
                            End If
                        End If
                        Dim ctlobj As Control

                        Dim intCntr As Int16
                        For intCntr = CType(tcmain.SelectedTabPage.Controls.Count - 1, Int16) To 0 Step -1
                            ctlobj = tcmain.SelectedTabPage.Controls.Item(intCntr)
                            tcmain.SelectedTabPage.Controls.Remove(ctlobj)
                        Next
                        ' The module context is set to Explorer for a node tagged MW and to
                        ' Calendar for any other node. dateControlExists records that the calendar
                        ' is now present.
                        If objNode.Tag = "MW" Then
                            setModuleContext("Explorer")
                        Else
                            setModuleContext("Calendar")
                        End If
                        DockPanelProfile.Visible = False
                        pnlDocView.Visible = False
                        spiltright.Visible = False
                        splitDocPrev.Visible = False
                        PnlBottom.Visible = False
                        spiltInfotab.Visible = False
                        pnlProfile.Visible = False

                        mnuSubRightPanel.Enabled = False
                        mnuSubArrangeIcon.Enabled = False
                        mnuShowDocViewer.Enabled = False
                        mnuSelectAll.Enabled = False
                        mnuTask.Enabled = False
                        dateControlExists = True
                    Case "SHAREDSPACE"
                        SetRightPanel()
                        If OpenFolderInNewTab = True Then
                            If selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = False Then
                                tcmain.SelectedTabPage = tcmain.TabPages.Item(tcmain.TabPages.Count - 1)
                            End If
                        End If
                        objNode = trvExplorer.FocusedNode
                        setModuleContext("SHAREDSPACE")
                        ' The shared-space tab may have no controls yet, so the failed index
                        ' lookup is ignored and ctlGrid keeps its earlier value.
                        Try
                            ctlGrid = tcmain.SelectedTabPage.Controls(0)
                        Catch ex As Exception
                        End Try
                        ' As with PUBLICSHARE, an existing tab is kept unless blnrefillsharedspace
                        ' asks for a refill.
                        If selectTabPage(CType(trvExplorer.FocusedNode.Item("PATH"), String)) = True And blnrefillsharedspace = False Then
                            Exit Sub
                        End If
                End Select


                ' This is reached whenever the tab is to be rebuilt. The controls are disposed and
                ' the collection cleared so the builders below start on an empty page.
                For Each oControl As Control In tcmain.SelectedTabPage.Controls
                    oControl.Dispose()
                Next

                tcmain.SelectedTabPage.Controls.Clear()

                If strModule = "Explorer" Then

                    ' Each new listing starts with the document viewer shown, the PDF viewer
                    ' hidden, and both set to their no-preview state.
                    CType(DvDocViewer, Control).Visible = True
                    CType(DvPDFViewer1, Control).Visible = False
                    DvDocViewer.SetNoPreview(False)
                    DvPDFViewer1.setnopreview(True)
                    objNode = trvExplorer.FocusedNode
                    ' The tab is tagged with the path of the node it shows, as the calendar's is below.
                    tcmain.SelectedTabPage.Tag = objNode.Item("PATH")
                    If objNode.Tag.ToString.StartsWith("WFLOW") Then
                        If Not (frmWFPrc Is Nothing) Then
                            frmWFPrc.Close()
                            frmWFPrc.Dispose()
                            frmWFPrc = Nothing
                            If DvDocViewer.Visible = True Then
                                DvDocViewer.SetNoPreview(False)
                            End If
                            If DvPDFViewer1.IsShowingNoPreview = False Then
                                DvPDFViewer1.setnopreview(True)
                            End If
                        End If

                        ' The workflow fill mode follows the node tag. A WFLOW tag outside these
                        ' three leaves objclsWorkflow as it was, and that object is what gets
                        ' registered.
                        Select Case objNode.Tag.ToString
                            Case "WFLOWATM"
                                objclsWorkflow = New clsWorkflow(clsWorkflow.WFFillMode.AssignedToMe)
                            Case "WFLOWPBM"
                                objclsWorkflow = New clsWorkflow(clsWorkflow.WFFillMode.ParticipatedByMe)
                            Case "WFLOWMW"
                                objclsWorkflow = New clsWorkflow(clsWorkflow.WFFillMode.ManagingAndWatching)
                        End Select
                        blnthumbnail = False
                        ' Workflow tabs are registered under the full tag, the same key the
                        ' WORKFLOW reuse check uses.
                        AddHashTable(CType(tcmain.SelectedTabPage.Tag, String), objclsWorkflow)
                        preNode = trvExplorer.FocusedNode
                    Else
                        ' The property lookup datasets are emptied so the new listing does not mix
                        ' with tables from the previous one.
                        objMain.dslkpProp.Tables.Clear()
                        objMain.dsLkpPropStatic.Tables.Clear()

                        Dim zoomIndex As Integer
                        ' The first two characters of the root tag choose the branch. Roots other
                        ' than LC and WF repeat the FOLDERSETTING rule into zoomIndex. An MW root
                        ' keeps thumbnail only when blnThRefresh is set and uses zoom 75.
                        If objNode.RootNode.Tag.Substring(0, 2) <> "LC" AndAlso objNode.RootNode.Tag.Substring(0, 2) <> "WF" Then

                            Dim strTemp As String = IO.Path.GetFileName(CType(objNode.Item("PATH"), String))
                            If trvExplorer.FocusedNode.Tag = "DV" Then
                                zoomIndex = CType(objSql.cmdExecuteScalar("SELECT ORDERID FROM FOLDERSETTING WHERE FOLDERID IS NULL AND USERID='" & Replace(strUserId, "'", "''") & "' AND PROPERTYID='TH0000'", False), Integer)
                                If zoomIndex = -1 Then
                                    If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.USERDEFAULT, Nothing)) = 0 Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If
                                ElseIf zoomIndex >= 200 Then
                                    blnthumbnail = False
                                Else
                                    blnthumbnail = True
                                End If

                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                                zoomIndex = CType(objSql.cmdExecuteScalar("SELECT ORDERID FROM FOLDERSETTING WHERE FOLDERID='" & Replace(strTemp, "'", "''") & "'AND USERID='" & Replace(strUserId, "'", "''") & "' AND PROPERTYID='TH0000'", False), Integer)
                                If zoomIndex = -1 Then
                                    If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.USERDEFAULT, Nothing)) = 0 Then
                                        blnthumbnail = False
                                    Else
                                        blnthumbnail = True
                                    End If

                                ElseIf zoomIndex >= 200 Then
                                    blnthumbnail = False
                                Else
                                    blnthumbnail = True
                                End If

                            ElseIf trvExplorer.FocusedNode.RootNode.Tag = "MW" Then
                                If blnThRefresh = False Then
                                    blnthumbnail = False
                                End If

                                zoomIndex = 75

                            End If
                        ElseIf objNode.RootNode.Tag.Substring(0, 2) = "WF" Then
                            If CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.USERDEFAULT, Nothing)) = 1 Then
                                blnthumbnail = True
                                zoomIndex = -1
                            ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.USERDEFAULT, Nothing)) = 0 Then
                                blnthumbnail = False
                            End If
                        Else
                            blnthumbnail = False
                        End If
                        ' FillGrid places the new grid on the selected tab for the focused node.
                        ' The folder is added to the visited list only when the change did not
                        ' come from back/forward, and that flag is cleared after each use.
                        objGrid = New clsGrid(Nothing)
                        objGrid.FillGrid(trvExplorer.FocusedNode)
                        If blnBackForward = False Then
                            Addtoarrfoldersopend(CType(trvExplorer.FocusedNode.Item("PATH"), String))
                        End If
                        blnBackForward = False


                        If blnthumbnail = True Then
                            Setstdocbarmain("THUMBNAIL")
                        Else
                            Setstdocbarmain("DETAIL")
                        End If

                        If (blnthumbnail = True) Then
                            If Not zoomIndex = -1 Then
                                trackvalue = zoomIndex
                                tbZoomtbview.EditValue = trackvalue
                            Else
                                trackvalue = 75
                                tbZoomtbview.EditValue = trackvalue
                            End If
                            ' In thumbnail mode the layout view columns are set up after the zoom
                            ' value is known.
                            setlayoutview_Columns(objGrid.lvexplorer, 0)
                        Else
                            trackvalue = 75

                        End If
                        ' Grids under roots other than LC and WF are registered by the tag's file
                        ' name, matching the DV and MW reuse lookups, and objGrid is then
                        ' released. LC-root grids are registered by the full tag and forced to
                        ' detail. WF-root grids are not registered here.
                        If Not (objNode.RootNode.Tag = "LC") AndAlso Not (objNode.RootNode.Tag = "WF") Then
                            WaitCursor()

                            DefaultCursorSB()
                            AddHashTable(IO.Path.GetFileName(CType(tcmain.SelectedTabPage.Tag, String)), objGrid)
                            objGrid = Nothing
                        ElseIf Not (objNode.RootNode.Tag = "WF") Then
                            blnthumbnail = False
                            AddHashTable(CType(tcmain.SelectedTabPage.Tag, String), objGrid)
                        End If

                        preNode = trvExplorer.FocusedNode
                        ' ctlGrid is looked up again because FillGrid replaced the tab's controls.
                        If (tcmain.SelectedTabPage.Controls.ContainsKey("tcchild")) Then

                            ctlGrid = CType(CType(tcmain.SelectedTabPage.Controls.Item(tcChild.Name), XtraTabControl).SelectedTabPage.Controls(0), GridControl)
                        ElseIf (tcmain.SelectedTabPage.Controls.Count > 0) Then
                            ctlGrid = tcmain.SelectedTabPage.Controls(0)
                        End If
                        visibility_GnrlTb_Bottom()
                    End If

                ElseIf strModule = "Task" Then
                    ' The task grid is created by clsTask and located further down by its name,
                    ' gdTask.
                    objTask = New clsTask()
                ElseIf strModule = "Search" Then
                    tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                    ' The "<Search>" tag is what the Search case looks for when deciding whether
                    ' to reuse this tab.
                    tcmain.SelectedTabPage.Tag = "<Search>"
                    blnthumbnail = False

                ElseIf strModule = "Calendar" Then
                    tcmain.SelectedTabPage.Text = My.Resources.txtCalendar
                    tcmain.SelectedTabPage.Tag = trvExplorer.FocusedNode.Item("PATH")
                    blnthumbnail = False
                    ' The calendar tab is tagged with the node's PATH like an Explorer tab, then
                    ' filled with appointments.
                    FillSchedulerAppointment()
                    preNode = trvExplorer.FocusedNode
                ElseIf strModule = "PUBLICSHARE" Then
                    CType(DvDocViewer, Control).Visible = True
                    CType(DvPDFViewer1, Control).Visible = False
                    DvDocViewer.SetNoPreview(False)
                    DvPDFViewer1.setnopreview(True)

                    objNode = trvExplorer.FocusedNode
                    blnthumbnail = False
                    objGrid = New clsGrid(Nothing)
                    objGrid.FillGrid(trvExplorer.FocusedNode)
                    ' The refill request is consumed here; the Finally clears it again as well.
                    blnrefillshare = False
                    AddHashTable(IO.Path.GetFileName(CType(tcmain.SelectedTabPage.Tag, String)), objGrid)
                    preNode = trvExplorer.FocusedNode
                    ctlGrid = tcmain.SelectedTabPage.Controls(0)
                    objGrid = Nothing
                    objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                    objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                    objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never

                ElseIf strModule = "SHAREDSPACE" Then
                    CType(DvDocViewer, Control).Visible = True
                    CType(DvPDFViewer1, Control).Visible = False
                    DvDocViewer.SetNoPreview(False)
                    DvPDFViewer1.setnopreview(True)
                    objNode = trvExplorer.FocusedNode

                    blnthumbnail = False
                    objGrid = New clsGrid(Nothing)
                    objGrid.FillGrid(trvExplorer.FocusedNode)
                    preNode = trvExplorer.FocusedNode
                    ctlGrid = tcmain.SelectedTabPage.Controls(0)
                    AddHashTable(IO.Path.GetFileName(CType(tcmain.SelectedTabPage.Tag, String)), objGrid)

                    ' The shared-space panel is sent behind the new grid so the grid is not
                    ' covered.
                    pnlSharedSpace.SendToBack()
                    objGrid = Nothing


                End If

                ' The active view is found by control name for task and workflow tabs, searching
                ' nested controls. Other tabs use ctlGrid, except Calendar and SHAREDSPACE tabs,
                ' which keep the previous view.
                If strModule = "Task" Then
                    gvActiveView = CType(tcmain.SelectedTabPage.Controls.Find("gdTask", True)(0), GridControl).MainView
                ElseIf trvExplorer.FocusedNode.Tag.ToString.StartsWith("WFLOW") Then
                    gvActiveView = CType(tcmain.SelectedTabPage.Controls.Find("gdWorkflow", True)(0), GridControl).MainView
                ElseIf trvExplorer.FocusedNode.Tag <> "Calendar" And trvExplorer.FocusedNode.Tag <> "SHAREDSPACE" Then

                    If tcmain.SelectedTabPage.Controls.Count > 0 Then
                        gvActiveView = CType(ctlGrid, GridControl).MainView
                        ' Row 0 is unselected so a freshly filled grid starts with no preselected
                        ' row.
                        If gvActiveView.RowCount > 0 Then
                            gvActiveView.UnselectRow(0)
                        End If
                        If (TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource Is DataView) Then
                            ActiveTable = CType(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, System.Data.DataView).ToTable
                        ElseIf TypeOf CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource Is DataTable Then
                            ActiveTable = DirectCast(CType(ctlGrid, DevExpress.XtraGrid.GridControl).DataSource, System.Data.DataTable)
                        End If
                    End If

                    If gvActiveView.Columns.Count > 0 Then
                        gvActiveView.Columns("ICON").OptionsColumn.ShowCaption = False
                        gvActiveView.Columns("ICON").OptionsColumn.AllowSize = False
                    End If
                End If

                ' Once the blank last tab has been filled, a new blank tab is appended so one
                ' always stays at the end.
                If tcmain.SelectedTabPage Is tcmain.TabPages.Item(tcmain.TabPages.Count - 1) Then

                    AddTabPage()
                End If
                SetTabPageHeaderWidth()

                If strModule = "Explorer" Then

                    ' The selected count leaves out the ".." parent row when it is row 0 and
                    ' selected; for example, three selected rows including ".." show 2.
                    If Not gvActiveView Is Nothing And gvActiveView.DataRowCount > 0 Then

                        Dim obj As String = CType(gvActiveView.GetRowCellValue(0, gvActiveView.Columns.Item(0)), String)
                        Dim iSelectedrows As Integer = gvActiveView.SelectedRowsCount
                        If obj = ".." And gvActiveView.IsRowSelected(0) Then
                            iSelectedrows = iSelectedrows - 1
                        End If

                        BarStaticLeftPane.Caption = iSelectedrows & " " & My.Resources.App_Total_ObjSelected
                        barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & objMain.gvActiveView.DataRowCount

                    End If
                    blnClickOnGrid = False
                    ' WFLOW nodes always show the bottom panel. MW-family tags hide it, and other
                    ' tags follow the bottom-panel menu item.
                    If objNode.Tag.ToString.StartsWith("WFLOW") Then
                        ShowHideBottomPanel(True, True)
                    ElseIf objNode.Tag = "MW" Or objNode.Tag = "MWRA" Or objNode.Tag = "MWPS" Or _
                        objNode.Tag = "MWRL" Or objNode.Tag = "WORKFLOW" Then
                        PnlBottom.Visible = False
                    Else
                        ShowHideBottomPanel(False, objMain.mnuBtmPnl.Checked)
                    End If
                End If

                If strModule = "PUBLICSHARE" Then
                    ShowHideBottomPanel(False, False)
                    pnlWFtoolbar.Visible = False
                    pnlSharedSpace.Visible = False
                    ' MWPSL lists use the document status bar and the other public-share lists use
                    ' the share-links bar. The delete button is hidden for MWSR, and also while
                    ' either caption still holds the default text set at the top.
                    If objNode.Tag = "MWPSL" Then
                        stShareLinks.Visible = False
                        stdocbarmain.Visible = True
                    Else
                        stShareLinks.Visible = True
                        stdocbarmain.Visible = False
                    End If

                    stTasks.Visible = False
                    stdCalendar.Visible = False

                    If objNode.Tag = "MWSR" Then
                        tbtnDelShareLink.Visibility = BarItemVisibility.Never

                    ElseIf tbtnShowExpiredlinks.Caption = My.Resources.tbtnShowExpiredlinksCaption1 OrElse tbtnShowHideReqActExpLinks.Caption = My.Resources.tbtnShowExpiredlinksCaption1 Then
                        tbtnDelShareLink.Visibility = BarItemVisibility.Never

                    Else
                        tbtnDelShareLink.Visibility = BarItemVisibility.Always

                    End If

                End If

                If strModule = "Task" Then
                    stdocbarmain.Visible = False
                    SetTaskToolbar()

                    ' A non-zero row count counts as True. The handler is then invoked directly
                    ' with -999999 as the previous row and row 0 as the focused one, so the task
                    ' panels reflect the first row.
                    If gvActiveView.RowCount Then
                        objTask.gvTask_FocusedRowChanged(objTask, New FocusedRowChangedEventArgs(-999999, 0))

                    End If
                End If

                ' The tab image is set last, once the tab's tag and content are final.
                setTabPageImage()

            Catch ex As Exception
                ' Errors are always logged and are shown to the user only when show_error is set.
                WriteLog(ex.ToString)
                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                ' The Finally also runs after every Exit Sub above. It clears the re-entry guard
                ' and the one-shot refill and archive flags, so the next call rebuilds only when
                ' they are set again.
                OptimizeMemory()
                blnFilltab = False
                blnrefillshare = False
                blnrefillsharedspace = False
                blnArchiveAction = False
                tmIdleGrid = Nothing
                If Not objSql Is Nothing Then
                    objSql.closeConnection()
                End If
            End Try
        End If
    End Sub
End Class
