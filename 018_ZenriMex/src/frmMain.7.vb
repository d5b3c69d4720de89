' Sets drag-drop effects for tree nodes in the network and file explorers, and closes document
' tabs in the main tab control. The two effect routines read the drop node's level, folder name or
' root tag together with the key and mouse state, and write the chosen effect into the drag event
' arguments. Closing starts in the tab control's close-button handler, which passes the page to
' CloseTab. CloseTab resets toolbar and search state tied to that tab, deletes its working folder,
' removes and disposes the page, then reselects a neighbour and reapplies grid column editors.
' Errors are logged and shown only when show_error is set.
#Region "Imports"
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraRichEdit.Services
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports MelranexBL
Imports MelranexBL.MelranexUserSettings
Imports DVCommon
Imports DVUser
Imports DVWorkflow
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.IO.Packaging
Imports System.Runtime.Remoting
#End Region
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Variables declaration"

#End Region

#Region "Functions"
#Region "Public Procedures"
    'enable drag drop on all levels for network
    Public Sub NetworkNodeEffect(dropNode As TreeListNode, ByVal e As DragEventArgs)
        Try

            ' Level 1 nodes never accept a drop. At deeper levels, certain folders or parents also
            ' block the drop; any other target gets Copy or Move depending on the key state.
            ' DragEventArgs is a reference type, so setting Effect here reaches the caller even
            ' though e is passed ByVal.
            If dropNode.Level = 1 Then

                e.Effect = DragDropEffects.None
            ElseIf dropNode.Level = 2 Then
                ' The two fixed folder captions at level 2 are browse-only containers, so nothing
                ' may be dropped onto them directly.
                If dropNode.Item("FOLDER") = "Computers Near Me" OrElse dropNode.Item("FOLDER") = "Entire Network" Then
                    e.Effect = DragDropEffects.None
                ElseIf e.KeyState = 9 Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.Move
                End If

            ElseIf dropNode.Level = 3 Then
                ' At level 3, children of the "Computers Near Me" folder reject drops, while
                ' children of other level-2 folders accept them.
                If dropNode.ParentNode.Item("FOLDER") = "Computers Near Me" Then
                    e.Effect = DragDropEffects.None
                ElseIf e.KeyState = 9 Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.Move
                End If
            Else
                ' For every other level, a parent tagged "MWN" blocks the drop.
                If dropNode.ParentNode.Tag = "MWN" Then
                    e.Effect = DragDropEffects.None

                ElseIf e.KeyState = 9 Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.Move
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    'enabling dragdrop effect on files
    Public Sub FileDropEffect(dropnode As TreeListNode, ByRef e As System.Windows.Forms.DragEventArgs)
        Dim roottag As Object
        Try
            ' The effect depends only on which root the target node sits under, however deep the
            ' node is.
            roottag = dropnode.RootNode.Tag

            ' Under "LC" a drop is a copy when Ctrl is held with the left button (KeyState 9) and
            ' a move otherwise. Under "DV" it is always a copy. Under any other root tag, e.Effect
            ' is left unchanged.
            If roottag = "LC" Then
                If e.KeyState = 9 Then
                    e.Effect = DragDropEffects.Copy
                Else
                    e.Effect = DragDropEffects.Move
                End If
            ElseIf roottag = "DV" Then
                e.Effect = DragDropEffects.Copy
            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Private Procedures"
    Friend Sub CloseTab(tabPage As XtraTabPage)
        Dim IsMWThere As Byte
        Dim TabIndex As Short
        Dim iLoopCount As Integer
        Try
            REM unless closing tab is completely inactivated remove the file
            mruSrchFldr.Properties.LockEvents()
            mruSrchFldr.Properties.Items.Clear()
            'Update 'View' menu
            If tabPage.Tag = "MWPS" OrElse tabPage.Tag = "MWRL" Then
                blnrefillshare = True
                tbtnResendLink.Enabled = True
                tbtnEditLink.Enabled = True
                tbtnExpireLink.Enabled = True
                tbtnReportSharelink.Enabled = True
                tbtnDelShareLink.Visibility = BarItemVisibility.Never
                tbtnShowExpiredlinks.Caption = My.Resources.tbtnShowExpiredlinksCaption1
                RepositoryItemHyperLinkEdit1.Caption = My.Resources.tbtnShowExpiredlinksCaption1
            End If
            If Not tabPage.Tag = "<New Tab>" Then
                Dim WorkingDirectory As String

                ' Tabs whose tag does not start with "<" are counted, including this one. If it is
                ' the only such tab, the method returns without closing it, so at least one of
                ' these tabs always stays open.
                If tabPage.Tag.ToString.StartsWith("<") = False Then
                    For Each tabpg As XtraTabPage In tcmain.TabPages
                        If tabpg.Tag.ToString.StartsWith("<") = False Then
                            IsMWThere = IsMWThere + 1
                        End If
                    Next
                    If IsMWThere = 1 Then
                        Exit Sub
                    End If

                End If

                ' Remember the index only when the page being closed is the selected one; -1 means
                ' the user closed a background tab, and the selection is then left alone.
                If tcmain.SelectedTabPage.Tag = tabPage.Tag Then
                    TabIndex = tcmain.SelectedTabPageIndex

                Else
                    TabIndex = -1
                End If

                REM remove the hashtable if documents is opened in viewer
                If trvExplorer.FocusedNode.Tag <> "Calendar" Then
                    ' Only real document tabs, whose tag has no "<", have a hashtable entry, and
                    ' it is keyed by the file name part of the tag.
                    If tabPage.Tag.ToString.IndexOf("<") < 0 Then
                        MainModule.RemoveHashTable(IO.Path.GetFileName(tabPage.Tag.ToString))
                    End If
                End If

                If tabPage.Tag = "<Search>" Then

                    If blnSearchThread = False Then
                        blnSearchThread = True
                    End If

                    blnShowXbtnSrchMain = False
                    tbtnSearchIn.Visibility = BarItemVisibility.Never
                    tbtnSearchIn.EditValue = My.Resources.tbtnSearchIn_text
                    tbtnSearchMain.EditValue = ""
                    tbtnSearchMain.Refresh()
                    repmruSearch.Buttons(1).Visible = False
                    repmruSearch.Buttons(0).Visible = True
                    ' The count still includes the closing page, because it is removed only
                    ' further down. A count of 1 means this was the last search tab, so saving a
                    ' search is disabled.
                    iLoopCount = 0
                    For Each tabpage1 As XtraTabPage In tcmain.TabPages
                        If tabpage1.Tag = "<Search>" Then
                            iLoopCount += 1
                        End If
                    Next
                    If iLoopCount < 2 Then
                        MainModule.blnSaveSearchEnable = False
                    End If

                End If
                'Dispose pictureboxes
                DisposePicture(tabPage)
                Try
                    ' The working folder name uses the last 10 characters of the tag. A tag
                    ' shorter than that makes Substring throw; the empty Catch absorbs this, so
                    ' cleanup is simply skipped and closing continues.
                    WorkingDirectory = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.TempDirectory, Nothing) & "\Docsvault\" & tabPage.Tag.ToString.Substring(tabPage.Tag.ToString.Length - 10, 10)
                    If Directory.Exists(WorkingDirectory) Then
                        DeleteFolder(WorkingDirectory)
                    End If
                Catch ex As Exception
                End Try


                ' The flag is raised only around Remove and cleared immediately after, so the
                ' selection changes made further down run with it off.
                DonotCallSelectChange = True
                REM remove tabpage
                tcmain.TabPages.Remove(tabPage)
                DonotCallSelectChange = False
                REM dispose tabpage
                If tabPage.Controls.Contains(lbDocuments) Then
                    tabPage.Controls.Remove(lbDocuments)
                End If
                tabPage.Dispose()
                tcmain.BeginUpdate()
                Try
                    REM assumption:user should be in the tab to which close button was clicked.then TabIndex will be the current tab.
                    REM assumption contd:if user clicks on the small x in the tab without selecting the tab then TabIndex will be -1
                    If TabIndex = 0 Then
                        tcmain.SelectedTabPageIndex = 1
                        tcmain.SelectedTabPageIndex = 0
                    End If
                    If TabIndex = 1 Then
                        tcmain.SelectedTabPageIndex = 1
                    End If
                    If TabIndex > 0 Then
                        tcmain.SelectedTabPageIndex = TabIndex - 1
                    End If

                    If trvExplorer.FocusedNode.Tag <> "Calendar" AndAlso trvExplorer.FocusedNode.Tag <> "SHAREDSPACE" Then
                        ' If the newly selected page holds no controls there is no grid to set up,
                        ' so EndUpdate is called before returning; otherwise it would be skipped.
                        If tcmain.SelectedTabPage.Controls.Count = 0 Then
                            tcmain.EndUpdate()
                            Exit Sub
                        End If
                        Dim gridCtrl As Control
                        ' A page may host a nested "tcchild" tab control, in which case the grid
                        ' sits on that control's selected page rather than directly on the page.
                        If tcmain.SelectedTabPage.Controls(0).Name.ToUpper(Cl_En) = "TCCHILD" Then
                            gridCtrl = CType(CType(tcmain.SelectedTabPage.Controls("tcchild"), XtraTabControl).SelectedTabPage.Controls(0), GridControl)
                        Else
                            gridCtrl = tcmain.SelectedTabPage.Controls(0)
                        End If


                        If TypeOf gridCtrl Is GridControl AndAlso CType(gridCtrl, GridControl).Name <> "gdWorkflow" Then
                            ' The icon and flag columns of gvActiveView get their image editors
                            ' back as read-only. Indexing Columns by a missing name yields
                            ' nothing, so the Contains check skips views without a FLAGICON
                            ' column.
                            gvActiveView.Columns("ICON").ColumnEdit = iconCombo

                            gvActiveView.Columns("ICON").OptionsColumn.AllowEdit = False
                            If gvActiveView.Columns.Contains(gvActiveView.Columns("FLAGICON")) Then
                                gvActiveView.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                                gvActiveView.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                            End If
                        End If
                    End If

                    ' Carousel, multi-row and zoom modes do not apply to search results, so they
                    ' are hidden when a search tab becomes selected.
                    If tcmain.SelectedTabPage.Tag = "<Search>" Then
                        MainModule.objMain.tbtncarouselmode.Visibility = BarItemVisibility.Never
                        MainModule.objMain.tbtnMultiRowmode.Visibility = BarItemVisibility.Never
                        MainModule.objMain.tbZoomtbview.Visibility = BarItemVisibility.Never
                    End If


                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If show_error Then
                        MessageBox.Show(ex.ToString)
                    End If
                End Try

                tcmain.EndUpdate()
            End If

        Catch ex As Exception
            Call WriteLogError(LogLocation.User_Activity, ex)
        Finally
            ' Runs on every exit path, including the early returns, matching the LockEvents call
            ' at the top.
            mruSrchFldr.Properties.UnLockEvents()
            GC.Collect()
        End Try
    End Sub

#End Region
#End Region
    Private Sub tcmain_CloseButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles tcmain.CloseButtonClick
        Dim tabpage As XtraTabPage
        Try
            ' The close-button event supplies the page through ClosePageButtonEventArgs; CloseTab
            ' does all of the work.
            tabpage = CType(CType(e, ClosePageButtonEventArgs).Page, XtraTabPage)

            CloseTab(tabpage)

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
