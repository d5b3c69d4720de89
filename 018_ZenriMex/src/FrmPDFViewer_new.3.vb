' Opens a document in the embedded PDF editor control when the viewer form loads, then arranges
' the surrounding panes and side panels from user settings. The root tag of the focused explorer
' node picks the source: either profile data plus a path built from a user setting, or the path
' column of the focused grid row. The document itself comes only from the shared
' memorystreamPDFViewer stream, and every later SDK step depends on that open succeeding. Custom
' commands, zoom, page layout and pane visibility are applied next, with the pane changes made
' while customization events and pane updates are locked. The comma-separated VIEWER_PANEL setting
' then decides which of the profile, notes and description areas show and how they dock. Last,
' parallel lists built from the active grid drive the previous and next buttons and fill the notes
' window for the current file.
Imports System.IO
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports PDFXEdit
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar
Imports System.Runtime.CompilerServices
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraSplashScreen
Imports GdPicture14
Imports System.Text.Json.Serialization
Imports DevExpress.XtraRichEdit.Utils
Imports DevExpress.XtraPrinting
Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Every stage runs inside the outer Try, so any exception not caught by an inner block is only
    ''' logged by WriteLogError and skips all remaining setup; the form stays open, partly
    ''' configured.
    ''' </summary>
    Private Sub FrmViewer_new_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            LoadApplicationIcon(Me)
            ' These hold the numeric command IDs returned by Str2ID, which are then handed to
            ' CreateMenuCommand.
            Dim Id As Object, saveasId As Object, RightPanelView As Object, EditDvId As Object, SearchDV As Object
            ' A missing key or value gives an empty string. Only tr-TR and cs-CZ change the viewer
            ' language; any other value keeps the SDK
            ' default.
            Dim lnculture As String = Convert.ToString(Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False)?.GetValue("LNCULTURE"))
            Select Case lnculture
                Case "tr-TR"
                    pdfctrl.Inst.SetCurrentUILang("tr-TR")
                Case "cs-CZ"
                    pdfctrl.Inst.SetCurrentUILang("cs-CZ")
            End Select
            ' The focused node's root Tag decides the mode: "LC" takes the document path from the
            ' focused grid row, and any other root loads profile data and builds the path from
            ' user setting 25.
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                blnLC = True
            Else
                blnLC = False
            End If
            If Not blnLC Then
                ' Profile failures are only logged, so the viewer still opens, just without the
                ' profile caption.
                Try

                    ' The lookup is cleared for the current user before GetLookupData loads the
                    ' properties of strFileId, and the panel is then made read-only with its save
                    ' and cancel buttons hidden.
                    ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
                  
                    ProfileProperties1.GetLookupData(strFileId, True)
                    ProfileProperties1.AllowEdit = False
                    btnCancel.Visible = False
                    btnSaveProfile.Visible = False
                    ProfileProperties1.Show_lkpProfile = False


                    If ProfileProperties1.dtProp.Rows.Count > 0 Then
                        ' Each ampersand is doubled so the profile name shows literally instead of
                        ' turning the next letter into a mnemonic, e.g. "R&D" becomes "R&&D" and
                        ' displays as "R&D".
                        ProfileWindow.Text = My.Resources.Resources.PDFEditor_DocProfile + ": " + Replace(ProfileProperties1.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
                    End If
                Catch ex As Exception
                    WriteLog("Error in loading profile property")

                End Try
                ' The tag 25 value and the fixed subfolder are joined with no separator added, so
                ' that value must end with a path separator.
                strfladrs = objUserDefaults.GetTagCodeValue(25) + "Melranex\" + strflname
            Else
                ' In this mode there is no profile, so the id is cleared and the profile dock is
                ' hidden.
                strFileId = ""
                strfladrs = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("PATH"))
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If

            Try
                ' Only a MemoryStream is opened. With Nothing or any other stream type, no
                ' document is loaded, which the later pdfctrl.Doc checks guard against.
                If memorystreamPDFViewer IsNot Nothing Then
                    If TypeOf memorystreamPDFViewer Is MemoryStream Then
                        Dim Vstream As IStreamWrapper = New IStreamWrapper(CType(memorystreamPDFViewer, Stream))
                        pdfctrl.OpenDocFrom(Vstream)
                    End If

                End If

            Catch ex As Exception

                ' On a failed open the form is closed first, then the SDK's AUX extension turns
                ' the HRESULT into readable text for the log. Return skips the rest of setup.
                Me.Close()
                Dim aux As PDFXEdit.IAUX_Inst = CType(pdfctrl.Inst.GetExtension("AUX"), PDFXEdit.IAUX_Inst)
                WriteLog("auxInst created")
                Dim msg As String = aux.FormatHRESULT(ex.HResult, 0)
                WriteLog("aux msg:" & msg)
                Return


            End Try


            ' This processes pending window messages before the database query and the command
            ' setup that follow.
            Application.DoEvents()

            ' Path.GetFileName strips any folder part from the id, and single quotes are doubled
            ' inside the literal, so O'Neil becomes O''Neil.
            Dim dtSec As DataTable = objDB.cmdDataTable("SELECT FILEID, FILENAME,FOLDERID,LINKTO,SECURITYID,OWNERID,NOTES,FILEDESC FROM CONTAINER WHERE FILEID='" & Replace(Path.GetFileName(strFileId), "'", "''") & "'")
            If dtSec.Rows.Count > 0 Then
                ' SEID and OWNERID are read here because the READ-right check on the thumbnails
                ' pane needs them; the full row is applied again further down.
                SEID = dtSec.Rows(0).Item("SECURITYID")
                OWNERID = dtSec.Rows(0).Item("OWNERID")
            End If


            ' The command handler is created only once and is reused on later loads.
            If PdfEditorCommandHandlerobj Is Nothing Then
                PdfEditorCommandHandlerobj = New PdfEditorCommandHandler1

            End If

            ' Each command name is turned into an ID and registered through CreateMenuCommand
            ' under its short name.
            Id = pdfctrl.Inst.Str2ID("cmd.RightPanelView", True)

            CreateMenuCommand(Id, "RightPanelView")

            EditDvId = (pdfctrl.Inst.Str2ID("cmd.EditDV", True))
            CreateMenuCommand(EditDvId, "EditDV")

            SearchDV = (pdfctrl.Inst.Str2ID("cmd.SearchDV", True))
            CreateMenuCommand(SearchDV, "SearchDV")

            saveasId = pdfctrl.Inst.Str2ID("cmd.Save_As1", True)
            CreateMenuCommand(saveasId, "Save_As1")

            pdfctrl.ShowPane(24)

            Try
                ' Only the first shortcut of the toolbar and all-command-bars toggles is removed,
                ' so a command with two shortcuts keeps one. A failure is always logged and is
                ' shown in a message box only when show_error is set.
                Dim ToolbarCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find(IDS_View_viewMenuTLbar)
                If ToolbarCmd.ShortcutsCount > 0 Then

                    ToolbarCmd.RemoveShortcut(0)

                End If
                Dim MenubarCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find(IDS_View_toggleAllCmdBars)
                If MenubarCmd.ShortcutsCount > 0 Then

                    MenubarCmd.RemoveShortcut(0)

                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then

                    MessageBox.Show(ex.ToString)
                End If

            End Try


            'Hiding Annotation menu if data format is not pdf
            If Not strflname.Trim.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then

                ' The test ignores case, so a name ending in "PDF" keeps the annotation
                ' command. mainfrmCntViewer - 1 addresses the most recently counted main frame.
                Dim Anno As PDFXEdit.IUIX_CmdItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar(IDS_View_cmdbarView).FindFirstItemByCmdName(IDS_EditDV)

                ' The item is absent when the view bar lacks the command. Both Offline and Hidden
                ' are set, so it neither shows nor runs.
                If Not Anno Is Nothing Then
                    Anno.Cmd.Offline = True
                    Anno.Cmd.Hidden = True
                End If
            End If

            Try

                ' Search highlighting runs only when a document opened and the selected main tab
                ' is a saved-search tab; its row is found by the tab's Name as the primary key.
                If pdfctrl.Doc IsNot Nothing Then

                    If objMain.tcmain.SelectedTabPage.Tag = IDS_search Then
                        Dim dr As DataRow = dsSaveSearch.Tables(Table_Savesearch).Rows.Find(objMain.tcmain.SelectedTabPage.Name)
                        ' For type "2" the term is cut from the text-in-file pattern, and the
                        ' branch order matters: "\"annual report\"" gives annual report, "budget*"
                        ' gives budget, "tax w/5 return" gives "tax " with its trailing space, and
                        ' "MEANS:car" gives CAR in upper case.
                        If dr(Column_TypeOfSearch).ToString = "2" Then


                            Dim tstr As String = dr(Column_PS_TEXTINFILE).ToString()
                            If tstr.StartsWith("""") AndAlso tstr.EndsWith("""") Then
                                strsearchText = tstr.Trim(New Char() {""""})
                            ElseIf tstr.EndsWith("*") Then
                                strsearchText = tstr.Trim(New Char() {"*"})
                            ElseIf tstr.ToUpperInvariant.Contains("W/") Then
                                strsearchText = tstr.Substring(0, tstr.ToUpperInvariant.IndexOf("W/"))
                            ElseIf tstr.ToUpperInvariant.StartsWith("MEANS:") Then
                                strsearchText = tstr.ToUpper.Replace("MEANS:", "")
                            ElseIf tstr.ToUpperInvariant.Contains(" OR ") Or tstr.ToUpperInvariant.Contains(" NOT ") Or tstr.ToUpperInvariant.Contains(" AND ") Then
                                If tstr.ToUpperInvariant.StartsWith("NOT ") Then
                                    strsearchText = tstr.ToUpperInvariant.Replace("NOT ", "").Replace("'", "''").Trim
                                    If strsearchText.ToUpperInvariant.Contains(" ") Then

                                        strsearchText = strsearchText.Split(New Char() {" "})(0)
                                    End If

                                Else
                                    strsearchText = tstr.Split(New Char() {" "})(0)
                                End If

                            Else
                                strsearchText = tstr
                            End If

                        ElseIf CStr(dr(Column_SCONT).ToString()) = "Y" Then

                            Dim tstr As String = dr(SearchText_DB).ToString
                            If tstr.Trim.StartsWith("*") Then
                                tstr = tstr.TrimStart(New Char() {"*"})
                            End If
                            If tstr.Trim.EndsWith("*") And tstr.Trim.Contains(" ") Then

                                strsearchText = tstr.Trim(New Char() {"*"})
                                strsearchText = strsearchText.Split(" ").ToArray.First

                            ElseIf tstr.Trim.EndsWith("*") Then
                                strsearchText = tstr.Trim(New Char() {"*"})

                            ElseIf tstr.Trim.Contains(" ") Then
                                strsearchText = tstr.Split(" ").ToArray.First
                                If strsearchText.EndsWith("*") Then

                                    strsearchText = strsearchText.Trim(New Char() {"*"})
                                End If

                            Else
                                strsearchText = tstr
                            End If

                        End If
                        ' If neither branch matched, strsearchText keeps whatever value it already
                        ' held. The script is run against the document with the view-search
                        ' trigger.
                        Dim JsCode As String = GetJavascript(strsearchText)


                        pdfctrl.Inst.ExecuteJS(CType(pdfctrl.Doc, PDFXEdit.IUIX_Obj), JsCode, PXV_ActionTriggerClass.pxv_ATC_VIEW, PXV_ActionTriggerSubclass.pxv_ATS_VIEW_SEARCH, Nothing, Nothing)
                    End If

                End If
            Catch ex As Exception
                WriteLogError(ex)
            End Try
            ' Only modes 1, 2, 4 and 5 are applied. Any other stored value leaves the control's
            ' zoom unchanged, and the reassignments keep the same value.
            iZoomMode = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.PdfViewerZoomMode)
            If iZoomMode = 1 Then
                pdfctrl.SetZoom(1, 0.0, 1)
                iZoomMode = 1
            ElseIf iZoomMode = 2 Then
                pdfctrl.SetZoom(2, 0.0, 1)
                iZoomMode = 2
            ElseIf iZoomMode = 5 Then
                pdfctrl.SetZoom(5, 0.0, 1)
                iZoomMode = 5
            ElseIf iZoomMode = 4 Then
                pdfctrl.SetZoom(4, 0.0, 1)
                iZoomMode = 4
            End If
            Try
                ' The stored layout value is assigned directly; a value the control rejects is
                ' only logged.
                pdfctrl.PagesLayoutMode = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.PdfViewerPagesLayout)
            Catch ex As Exception
                WriteLogError(ex)
            End Try
            CreateDropDownMenu()
            ' Command customization events and pane updates stay locked while panes are toggled,
            ' and Finally unlocks them in reverse order, so an exception in between never leaves
            ' them locked.
            pdfctrl.Inst.LockCmdCustomizationEvent()
            uiInst.CmdManager.LockAllPanesUpdates()
            Try

            ' The Search command on the file bar is forced online and visible, whatever state it
            ' had before.
            Dim rightpanelitem As IUIX_CmdItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar(IDS_View_cmdbarFile).FindFirstItemByCmdName(IDS_Search)
            If Not rightpanelitem Is Nothing Then
                rightpanelitem.Cmd.Offline = False
                rightpanelitem.Cmd.Hidden = False
            End If


            ' Every pane below is reached through the active doc view of main frame
            ' mainfrmCntViewer - 1. This Try has no Catch, so a failure here, for example with no
            ' active document, runs Finally and then skips all remaining setup.
            Dim objaa As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.PagesView.Obj

            Dim rightpanelpages As PDFXEdit.IUIX_LayoutItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(objaa)

            rightpanelpages.Show()
            Dim intPanelshowhide As MainModule.PanelShowHide = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.PanelView)
            Dim objp As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.PageThumbsView.Obj
            Dim panel As PDFXEdit.IUIX_LayoutItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(objp)

            ' The thumbnails pane follows the PanelView setting only when FileFolderRight grants
            ' READ; otherwise its current state is left alone.
            If MainModule.FileFolderRight(SEID, OWNERID, MainModule.RIGHT.READ, Path.GetFileName(strFileId)) Then

                If intPanelshowhide = PanelShowHide.Hide Then
                    panel.Hide()
                Else
                    panel.Show()
                End If
            End If


            Dim Annotationview As Int32 = CType(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.COMMENTS_PANEL), Int32)

            Dim objsign As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.SignaturesView.Obj

            Dim rightpanel As PDFXEdit.IUIX_LayoutItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(objsign)
            ' A COMMENTS_PANEL value of 1 hides the signatures pane, and any other value shows it.
            If Annotationview = 1 Then
                rightpanel.Hide()
            Else
                rightpanel.Show()
            End If
            ' The attachments, bookmarks and named-destinations panes are hidden on every load,
            ' with no setting consulted.
            Dim objatt As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.AttachmentsView.Obj

            pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(objatt).Hide()
            Dim objbook As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.BookmarksView.Obj
            pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(objbook).Hide()

            Dim objre As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.NamedDestsView.Obj
            pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(objre).Hide()


            If objMain.tcmain.SelectedTabPage.Tag = IDS_search Then

                ' The pane nIDS(IDS.searchView) stays open only on saved-search tabs.
                pdfctrl.ShowPane2(nIDS(IDS.searchView), True)
            Else
                pdfctrl.ShowPane2(nIDS(IDS.searchView), False)



            End If

            Finally
            uiInst.CmdManager.UnlockAllPanesUpdates()
            pdfctrl.Inst.UnlockCmdCustomizationEvent()
            End Try
            ' VIEWER_PANEL holds at least four comma-separated items: a dock mode number, then
            ' "True"/"False" flags for profile, notes and description. With fewer items, indexing
            ' throws and the outer handler ends setup.
            Dim resval As String = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.VIEWER_PANEL)
            If (resval.Split(",")(1) = "True") Then
                ProfileWindow.Visible = True
            Else
                ProfileWindow.Visible = False
                ' With the profile hidden, a single remaining area fills the space; when both
                ' show, notes dock at the bottom and the description fills.
                If resval.Split(",")(2) = "True" And resval.Split(",")(3) = "False" Then
                    DocNotesWindow.Dock = DockStyle.Fill
                End If
                If resval.Split(",")(2) = "False" And resval.Split(",")(3) = "True" Then
                    grpDesc.Dock = DockStyle.Fill
                End If
                If resval.Split(",")(2) = "True" And resval.Split(",")(3) = "True" Then
                    DocNotesWindow.Dock = DockStyle.Bottom
                    grpDesc.Dock = DockStyle.Fill
                End If
                If (resval.Split(",")(1) = "False") And (resval.Split(",")(2) = "False") And (resval.Split(",")(3) = "False") Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If
                SplitterControl1.Visible = False
            End If
            ' The notes flag is handled after the profile flag, so a Dock set above can be
            ' overridden here.
            If (resval.Split(",")(2) = "True") Then
                DocNotesWindow.Visible = True
            Else
                DocNotesWindow.Visible = False
                SplitterControl2.Visible = False

                If resval.Split(",")(1) = "False" And resval.Split(",")(3) = "False" Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                ElseIf resval.Split(",")(1) = "False" And resval.Split(",")(3) = "True" Then
                    ' This is reached only with the profile flag "False", yet it checks
                    ' ProfileWindow.Visible, which the profile block set to False, so these two
                    ' lines do not run.
                    If ProfileWindow.Visible = True And resval.Split(",")(3) = "True" Then
                        grpDesc.Dock = DockStyle.Fill
                        SplitterControl2.Visible = False
                    End If

                End If

            End If

            ' When the description is hidden, the profile takes the freed space if shown,
            ' otherwise the notes do.
            If (resval.Split(",")(3) = "True") Then
                grpDesc.Visible = True
            Else
                grpDesc.Visible = False
                SplitterControl1.Visible = False
                If resval.Split(",")(1) = "True" Then
                    ProfileWindow.Dock = DockStyle.Fill
                ElseIf resval.Split(",")(2) = "True" Then
                    DocNotesWindow.Dock = DockStyle.Fill
                End If
                If resval.Split(",")(1) = "False" And resval.Split(",")(2) = "False" Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If
            End If


            ' Item 0 is converted to a number: 0 shows the dock unless all three flags are
            ' "False", 1 always hides it, and 2 ends in AutoHide. For "2,True,False,True" the
            ' profile and description show, the notes hide and the dock auto-hides.
            Dim dblRes As Double = resval.Split(",")(0)
            If dblRes = 0 Then
                If (resval.Split(",")(1) = "False") And (resval.Split(",")(2) = "False") And (resval.Split(",")(3) = "False") Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                Else
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                End If

            ElseIf dblRes = 1 Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dblRes = 2 Then

                If ((resval.Split(",")(1) = "False") And (resval.Split(",")(2) = "False") And (resval.Split(",")(3) = "False")) Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                Else

                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                End If

            End If

            ' LINKTO is preferred over FILEID as the notes window's target, and a null NOTES
            ' becomes an empty string.
            If dtSec.Rows.Count > 0 Then

                If Not IsDBNull(dtSec.Rows(0).Item("LINKTO")) Then
                    DocNotesWindow.FileFolderId = dtSec.Rows(0).Item("LINKTO")
                Else
                    DocNotesWindow.FileFolderId = dtSec.Rows(0).Item("FILEID")
                End If

                SEID = dtSec.Rows(0).Item("SECURITYID")
                OWNERID = dtSec.Rows(0).Item("OWNERID")
                strFileName = dtSec.Rows(0).Item("FILENAME")
                ParentID = dtSec.Rows(0)("FOLDERID")
                DocNotesWindow.SecurityID = SEID
                DocNotesWindow.OWNERID = OWNERID
                MemoDesc.EditValue = dtSec.Rows(0).Item("FILEDESC").ToString
                If (IsDBNull(dtSec.Rows(0).Item("NOTES"))) Then
                    DocNotesWindow.Notes = ""
                Else
                    DocNotesWindow.Notes = dtSec.Rows(0).Item("NOTES")
                End If


            End If
            ' The table is disposed here, after its last use.
            dtSec.Dispose()
            Try
                If pdfctrl.Doc IsNot Nothing Then
                    ' The page-layout bar of the pages' scroll container is shown and the
                    ' document-options bar hidden. Each call has its own Try, so one failing does
                    ' not stop the other.
                    Dim objpdfpages As PDFXEdit.IUIX_Obj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.PagesView.Obj
                    If Not objpdfpages Is Nothing Then
                        Dim scrollObj As PDFXEdit.IUIX_Obj = objpdfpages.Parent
                        Dim scrollCont As PDFXEdit.IUIX_ScrollContainer = scrollObj.Impl.Parent
                        Try
                            CType(scrollCont.CmdBar(nIDS(IDS.cmdbar_pageLayout)), PDFXEdit.IUIX_CmdBar).Show()
                        Catch ex As Exception
                            Dim aux As PDFXEdit.IAUX_Inst = CType(pdfctrl.Inst.GetExtension("AUX"), PDFXEdit.IAUX_Inst)
                            WriteLog("auxInst created")
                            Dim msg As String = aux.FormatHRESULT(ex.HResult, 0)
                            WriteLog("aux msg:" & msg)

                        End Try
                        Try
                            CType(scrollCont.CmdBar(nIDS(IDS.cmdbar_docOptions)), PDFXEdit.IUIX_CmdBar).Hide()
                        Catch ex As Exception
                            Dim aux As PDFXEdit.IAUX_Inst = CType(pdfctrl.Inst.GetExtension("AUX"), PDFXEdit.IAUX_Inst)
                            WriteLog("auxInst created")
                            Dim msg As String = aux.FormatHRESULT(ex.HResult, 0)
                            WriteLog("aux msg:" & msg)

                        End Try
                    End If
                End If

            Catch ex As Exception
                WriteLogError(ex)
            End Try
            ' While navigation is enabled outside "LC" mode, grid rows the picture viewer can open
            ' are appended to five parallel lists that share one index per file.
            If blndisable = False Then
                If Not blnLC Then
                    For c1 = 0 To objMain.gvActiveView.DataRowCount - 1

                        Dim fileExt As String = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(c1, My.Resources.Resources.Name).ToString)
                        ' A shortcut name is judged by the file it points to: "scan.tif.lnk"
                        ' becomes "SCAN.TIF", giving ".TIF".
                        If fileExt.ToUpper(Cl_En).EndsWith(".LNK") Then
                            fileExt = objMain.gvActiveView.GetRowCellValue(c1, My.Resources.Resources.Name).ToString.ToUpper(Cl_En).Replace(".LNK", "")
                            fileExt = Path.GetExtension(fileExt)
                        End If
                        If CanOpenbyGDPictureViewer(fileExt) Then

                            If objMain.gvActiveView.GetRowCellValue(c1, "LINKTO") Is DBNull.Value Then
                                arrPictureFiles.Add(objMain.gvActiveView.GetRowCellValue(c1, "ID"))
                            Else
                                arrPictureFiles.Add(objMain.gvActiveView.GetRowCellValue(c1, "LINKTO"))

                            End If
                            arrNotes.Add(objMain.gvActiveView.GetRowCellValue(c1, "NOTES"))
                            arrDesc.Add(objMain.gvActiveView.GetRowCellValue(c1, "DESCRIPTION"))
                            arrSecurityID.Add(objMain.gvActiveView.GetRowCellValue(c1, "SEID"))
                            arrOwnerID.Add(objMain.gvActiveView.GetRowCellValue(c1, "OWNERID"))

                        End If
                    Next
                    If arrPictureFiles.Count = 1 Or blndisable = True Then

                        tbtnNextPict.Enabled = False
                        tbtnPrevPict.Enabled = False

                    End If
                    ' Next is disabled when the current file is last in the list and Previous when
                    ' it is first; for three files at index 2, only Previous stays on.
                    If arrPictureFiles.IndexOf(strFileId) = arrPictureFiles.Count - 1 Then
                        tbtnNextPict.Enabled = False
                    End If
                    If arrPictureFiles.IndexOf(strFileId) = 0 Then
                        tbtnPrevPict.Enabled = False
                    End If
                    ' The index is looked up by bare file name and used across all five lists. If
                    ' the name is not in the list, IndexOf returns -1, the indexing throws and the
                    ' outer handler ends setup.
                    ipic = arrPictureFiles.IndexOf(Path.GetFileName(strFileId))

                    DocNotesWindow.FileFolderId = arrPictureFiles(ipic)
                    DocNotesWindow.Notes = arrNotes(ipic).ToString
                    DocNotesWindow.SecurityID = arrSecurityID(ipic)
                    DocNotesWindow.OWNERID = arrOwnerID(ipic)
                    MemoDesc.EditValue = arrDesc(ipic)
                    ShowFileName()
                End If
            Else

                ' With navigation disabled, both buttons are switched off and only the current row
                ' is read, matched on the full strFileId.
                ShowFileName()
                tbtnPrevPict.Enabled = False
                tbtnNextPict.Enabled = False
                Dim dt1 As DataTable = objDB.cmdDataTable("SELECT FILEID, LINKTO,SECURITYID,OWNERID,NOTES,FILENAME,FILEDESC FROM CONTAINER WHERE FILEID='" & Replace(strFileId, "'", "''") & "'")
                If dt1.Rows.Count > 0 Then
                    If Not IsDBNull(dt1.Rows(0).Item("LINKTO")) Then
                        DocNotesWindow.FileFolderId = dt1.Rows(0).Item("LINKTO")
                    Else
                        DocNotesWindow.FileFolderId = dt1.Rows(0).Item("FILEID")
                    End If
                    DocNotesWindow.SecurityID = dt1.Rows(0).Item("SECURITYID")
                    DocNotesWindow.OWNERID = dt1.Rows(0).Item("OWNERID")
                    If (IsDBNull(dt1.Rows(0).Item("NOTES"))) Then
                        DocNotesWindow.Notes = ""
                        ' Notes and description are always appended, while SecurityID and OwnerID
                        ' are appended only when the picture viewer can open the file.
                        arrNotes.Add("")
                    Else
                        DocNotesWindow.Notes = dt1.Rows(0).Item("NOTES")
                        arrNotes.Add(dt1.Rows(0).Item("NOTES"))
                    End If
                    MemoDesc.EditValue = dt1.Rows(0).Item("FILEDESC").ToString
                    arrDesc.Add(dt1.Rows(0).Item("FILEDESC").ToString)
                    ' The same ".lnk" stripping as in the grid loop picks the extension tested
                    ' below.
                    Dim fileExt As String = Path.GetExtension(dt1.Rows(0).Item("FILENAME").ToString)
                    If fileExt.ToUpper(Cl_En).EndsWith(".LNK") Then
                        fileExt = dt1.Rows(0).Item("FILENAME").ToString.ToUpper(Cl_En).Replace(".LNK", "")
                        fileExt = Path.GetExtension(fileExt)
                    End If
                    If CanOpenbyGDPictureViewer(fileExt) Then
                        arrSecurityID.Add(dt1.Rows(0).Item("SECURITYID"))
                        arrOwnerID.Add(dt1.Rows(0).Item("OWNERID"))
                    End If

                End If
            End If
        Catch ex As Exception
            WriteLogError(ex)
        End Try
    End Sub


End Class
