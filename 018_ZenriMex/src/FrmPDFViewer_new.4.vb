' Adds custom commands to the PDFXEdit control's command bars, builds the JavaScript text for a
' document search, and saves viewer and panel state when the window closes. CreateMenuCommand
' registers or refreshes single top-level commands (Save As, right panel, edit, search) with icons
' loaded from the application folder. CreateDropDownMenu then looks up the parent commands
' cmd.RightPanelView and cmd.Save_As1 by name and hangs submenus of child commands under them, so
' CreateMenuCommand is expected to run first for those names. Commands are bound to the handler
' held in PdfEditorCommandHandlerobj, and lookups by name before each add keep repeated calls from
' adding duplicates. On closing, the form writes user preferences, releases the PDF memory stream,
' saves the SDK user settings and disposes the control.
Imports MelranexBL
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Imports DVCommon.ModMain
Imports DVCommon.CommonVariables
Imports ZenriMex.MainModule
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.Utils.Helpers
Imports ZenriMex.PdfEditorCommandHandler1
Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns a three-line script that turns off refine and case matching and then queries the
    ''' active document for searchText. On any exception the error is logged and the function
    ''' returns Nothing, so callers get no script.
    ''' </summary>
    Public Function GetJavascript(searchText As String) As String
        Try

            ' A Nothing input is not escaped and String.Format inserts it as an empty string, so
            ' the script becomes search.query("", "ActiveDoc").
            Dim escapedText As String = searchText
            If escapedText IsNot Nothing Then
                ' Backslashes are doubled before quotes are escaped; the other order would double
                ' the backslashes added for quotes. Example: a"b\c becomes a\"b\\c. CR and LF
                ' become \r and \n so the string literal stays on one script line.
                escapedText = escapedText.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
            End If
            Dim stringBuilder As New System.Text.StringBuilder()
            ' Setting refine and matchCase to false makes each query a fresh, case-insensitive
            ' search rather than one narrowed to earlier results.
            stringBuilder.AppendLine("search.refine = false")
            stringBuilder.AppendLine("search.matchCase = false")
            stringBuilder.AppendLine(String.Format("search.query(""{0}"", ""ActiveDoc"");", escapedText))
            Return stringBuilder.ToString()

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Function
    ''' <summary>
    ''' Registers the child commands of the right-panel and Save As menus, then attaches them as
    ''' submenus under the file bar's items for those two parent commands. Each step runs only when
    ''' its commands or bar items are absent, so a second call changes nothing. Errors are logged
    ''' and the rest of the method is skipped.
    ''' </summary>
    Public Sub CreateDropDownMenu()
        Try

            ' The parent commands are looked up by name; they are passed to InsertItem below when
            ' the file bar lacks them.
            Dim cmdview As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.RightPanelView")
            Dim cmdfile As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.Save_As1")

            Dim cmdMenusaveas As PDFXEdit.IUIX_CmdMenu
            Dim cmdbar As PDFXEdit.IUIX_CmdBar
            Dim cmdMenuitem As PDFXEdit.IUIX_CmdMenu

            ' Replaces the shared handler field with a new instance. Commands added from here on,
            ' and any later CreateMenuCommand calls, are bound to this instance; commands
            ' registered earlier keep the handler they were given.
            PdfEditorCommandHandlerobj = New PdfEditorCommandHandler1

            ' Each child name is turned into the numeric ID that AddNew2 and InsertItem2 take. The
            ' IDs are reused below to register the commands and to put them in the menus.
            Dim IDprofileProp = pdfctrl.Inst.Str2ID("cmd.RightPanelView.ProfileProperty", True)
            Dim IDdescription = pdfctrl.Inst.Str2ID("cmd.RightPanelView.Description", True)
            Dim IDNote = pdfctrl.Inst.Str2ID("cmd.RightPanelView.DocNote", True)
            Dim IDThumbnail = pdfctrl.Inst.Str2ID("cmd.RightPanelView.Thumbnail", True)
            Dim IDsignature = pdfctrl.Inst.Str2ID("cmd.RightPanelView.Signature", True)
            Dim indxfilesaveas As Integer
            Dim IDsavetoMelranex = pdfctrl.Inst.Str2ID("cmd.Save_As1.SaveToMelranex", True)
            Dim IDsavetoLocalcomputer = pdfctrl.Inst.Str2ID("cmd.Save_As1.SaveToLocalComputer", True)
            ' Uses And, so all five lookups always run. The children are registered only when all
            ' five are missing; if any one already exists, none are added here.
            If uiInst.CmdManager.Cmds.Find("cmd.RightPanelView.ProfileProperty") Is Nothing And uiInst.CmdManager.Cmds.Find("cmd.RightPanelView.Description") Is Nothing And uiInst.CmdManager.Cmds.Find("cmd.RightPanelView.DocNote") Is Nothing And uiInst.CmdManager.Cmds.Find("cmd.RightPanelView.Thumbnail") Is Nothing And uiInst.CmdManager.Cmds.Find("cmd.RightPanelView.Signature") Is Nothing Then
                Dim cmdProfileProp As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDprofileProp, 0, PdfEditorCommandHandlerobj)
                cmdProfileProp.Title = My.Resources.PDFEditor_DocProfile
                cmdProfileProp.Tip = My.Resources.Viewer_Right_Profile_Tip


                Dim cmdDescription As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDdescription, 0, PdfEditorCommandHandlerobj)
                cmdDescription.Title = My.Resources.PDFEditor_DocDesc
                cmdDescription.Tip = My.Resources.Viewer_Right_Discription_Tip

                Dim cmdNote As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDNote, 0, PdfEditorCommandHandlerobj)
                cmdNote.Title = My.Resources.clsGrid_WFCap_DocNote
                cmdNote.Tip = My.Resources.Viewer_Right_Note_Tip

                Dim cmdThumbnail As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDThumbnail, 0, PdfEditorCommandHandlerobj)
                cmdThumbnail.Title = My.Resources.Thumbnail_Text
                cmdThumbnail.Tip = My.Resources.Viewer_Right_Thumb_Tip
                Dim cmdsignature As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDsignature, 0, PdfEditorCommandHandlerobj)
                cmdsignature.Title = My.Resources.Viewer_Signatures
                cmdsignature.Tip = My.Resources.Viewer_Right_Sign_Tip

            End If
            ' The same all-missing rule applies to the two Save As children.
            If uiInst.CmdManager.Cmds.Find("cmd.Save_As1.SaveToMelranex") Is Nothing And uiInst.CmdManager.Cmds.Find("cmd.Save_As1.SaveToLocalComputer") Is Nothing Then
                Dim cmdSaveToMelranex As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDsavetoMelranex, 0, PdfEditorCommandHandlerobj)
                cmdSaveToMelranex.Title = My.Resources.Viewer_SaveCopyToMelranex
                cmdSaveToMelranex.Tip = My.Resources.Viewer_SaveCopyToMelranex_Tip
                Dim cmdSaveToLocalComputer As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(IDsavetoLocalcomputer, 0, PdfEditorCommandHandlerobj)
                cmdSaveToLocalComputer.Title = My.Resources.Viewer_SaveCopyToLocalComputer
                cmdSaveToLocalComputer.Tip = My.Resources.Viewer_SaveCopyToLocalComputer_Tip
            End If

            ' MainFrm index mainfrmCntViewer - 1 picks the frame whose file bar is changed. The
            ' menu is built only when that bar has no item for cmd.RightPanelView, so menus are
            ' never attached twice.
            If pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar("cmdbar.file").FindFirstItemByCmdName("cmd.RightPanelView") Is Nothing Then
                ' Inserts the parent command at position 0 of the bar's first item. The returned
                ' item is the one that receives the submenu.
                Dim id_o As PDFXEdit.IUIX_CmdItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar("cmdbar.file").Item(0).InsertItem(cmdview, 0, 768, 768)
                cmdbar = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar("cmdbar.file")
                indxfilesaveas = id_o.FlatIndex
                cmdbar.FlatGetItem(indxfilesaveas)


                ' A new menu is created and attached as the item's SubMenu. Items are then
                ' appended at -1 (the end), with separators between them.
                cmdMenuitem = uiInst.CreateCmdMenu
                cmdMenuitem.InsertSeparator(-1)
                id_o.SubMenu = cmdMenuitem

                cmdMenuitem.InsertItem2(IDprofileProp, -1, 0, 0, Nothing)

                cmdMenuitem.InsertSeparator(-1)
                cmdMenuitem.InsertItem2(IDdescription, -1, 0, 0, Nothing)

                cmdMenuitem.InsertSeparator(-1)
                cmdMenuitem.InsertItem2(IDNote, -1, 0, 0, Nothing)

                cmdMenuitem.InsertSeparator(-1)
                ' The thumbnail entry and its separator are added only when FileFolderRight grants
                ' READ on the file name taken from strFileId. The separator sits inside the If so
                ' the menu never shows two separators in a row when the entry is left out.
                If FileFolderRight(SEID, OWNERID, MainModule.RIGHT.READ, IO.Path.GetFileName(strFileId), Nothing) Then
                    cmdMenuitem.InsertItem2(IDThumbnail, -1, 0, 0, Nothing)
                    cmdMenuitem.InsertSeparator(-1)
                End If


                ' The signature entry is always added, whether or not the thumbnail check passed.
                cmdMenuitem.InsertItem2(IDsignature, -1, 0, 0, Nothing)
                cmdMenuitem.InsertSeparator(-1)
            End If
            ' Same pattern for Save As: it runs only when the file bar has no cmd.Save_As1 item,
            ' and the parent goes in at position 0 with a two-entry submenu.
            If pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar("cmdbar.file").FindFirstItemByCmdName("cmd.Save_As1") Is Nothing Then
                Dim id_f = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar("cmdbar.file").Item(0).InsertItem(cmdfile, 0, 768, 768)
                cmdbar = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdBar("cmdbar.file")
                indxfilesaveas = id_f.FlatIndex
                cmdbar.FlatGetItem(indxfilesaveas)
                cmdMenusaveas = uiInst.CreateCmdMenu
                cmdMenusaveas.InsertSeparator(-1)
                id_f.SubMenu = cmdMenusaveas
                cmdMenusaveas.InsertItem2(IDsavetoMelranex, -1, 0, 0, Nothing)
                cmdMenusaveas.InsertSeparator(-1)
                cmdMenusaveas.InsertItem2(IDsavetoLocalcomputer, -1, 0, 0, Nothing)
                cmdMenusaveas.InsertSeparator(-1)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Creates or refreshes one named command. mnuname picks the branch: Save_As, RightPanelView,
    ''' EditDV, SearchDV or Save_As1; any other name does nothing. cmdId is used only when the
    ''' command does not exist yet. Each branch loads a PNG icon from the application folder through
    ''' the SDK file system before checking for the command, so new and existing commands get the
    ''' same icon.
    ''' </summary>
    Public Sub CreateMenuCommand(ByVal cmdId As Integer, ByVal mnuname As String)
        Try
            ' Without a command manager nothing can be found or added, so the method returns
            ' quietly.
            If uiInst.CmdManager Is Nothing OrElse uiInst.CmdManager.Cmds Is Nothing Then
                Exit Sub
            End If
            If mnuname = "Save_As" Then


                Dim FSNAME As PDFXEdit.IAFS_Name = fsInst.DefaultFileSys.StringToName(Application.StartupPath & "\Save-32.png", 0, Nothing)
                Dim STREAM As PDFXEdit.IStream = fsInst.DefaultFileSys.OpenFile(FSNAME, 65, Nothing, Nothing).GetStream()
                Dim Cmd_sv_as As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.Save_As")
                Dim ICON As PDFXEdit.IUIX_Icon = uiInst.CreateIconFromIStream(STREAM)
                ' New command: it is registered under cmdId, stored in the form field cmdsaveas,
                ' and inserted into the view bar at position 3. The method exits if AddNew2
                ' returns Nothing.
                If Cmd_sv_as Is Nothing Then

                    cmdsaveas = uiInst.CmdManager.Cmds.AddNew2(cmdId, 0, PdfEditorCommandHandlerobj)


                    If cmdsaveas Is Nothing Then
                        Exit Sub
                    End If

                    cmdsaveas.Title = My.Resources.PDFviewer_SaveAs
                    cmdsaveas.Icon = ICON
                    cmdsaveas.Tip = My.Resources.Viewer_SaveAs_Tip

                    pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.view").InsertItem(cmdsaveas, 3, 2, 1, 1)

                    cmdsaveas.Offline = False
                    cmdsaveas.Hidden = False
                Else

                    Cmd_sv_as.Title = My.Resources.PDFviewer_SaveAs
                    Cmd_sv_as.Icon = ICON
                    Cmd_sv_as.Tip = My.Resources.Viewer_SaveAs_Tip
                    ' Existing command: its text and icon are refreshed, and it is put back into
                    ' the view bar only if the bar no longer holds it.
                    If pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.view").FindFirstItemByCmdName("cmd.Save_As") Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.view").InsertItem(Cmd_sv_as, 3, 2, 1, 1)
                    End If
                    ' Customization events and pane updates are locked while the top pane's item
                    ' is unhidden. The Finally block unlocks them in reverse order even if the
                    ' lookup throws.
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Try
                    ' Walks the top command pane by fixed indices, Item(1) then Item(0). If the
                    ' pane has a different shape, the exception is handled by the outer Catch.
                    Dim id = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdPane(PDFXEdit.UIX_CmdPaneSides.uixPaneTop).Item(1).Item(0).FindFirstItemByCmdName("cmd.Save_As")
                    If Not id Is Nothing Then
                        id.Cmd.Hidden = False
                        id.Cmd.Offline = False
                    End If
                    Finally
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                    End Try
                End If

            Else
                If mnuname = "RightPanelView" Then

                    Dim cmdview As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.RightPanelView")

                    Dim Fsname1 = fsInst.DefaultFileSys.StringToName(Application.StartupPath & "\windows32l.png", 0, Nothing)

                    Dim stream1 = fsInst.DefaultFileSys.OpenFile(Fsname1, 65, Nothing, Nothing).GetStream()

                    Dim icon1 = uiInst.CreateIconFromIStream(stream1)

                    ' Only the title, icon and tip are set, and the new command is stored in
                    ' cmdrightview. The command is not placed in any bar here; CreateDropDownMenu
                    ' inserts it into the file bar.
                    If cmdview Is Nothing Then

                        cmdrightview = uiInst.CmdManager.Cmds.AddNew2(cmdId, 0, PdfEditorCommandHandlerobj)

                        If cmdrightview Is Nothing Then Exit Sub

                        cmdrightview.Title = My.Resources.Viewer_RightPanel
                        cmdrightview.Icon = icon1
                        cmdrightview.Tip = My.Resources.Viewer_RightPanel_Tip
                    Else
                        cmdview.Title = My.Resources.Viewer_RightPanel
                        cmdview.Icon = icon1
                        cmdview.Tip = My.Resources.Viewer_RightPanel_Tip
                    End If

                ElseIf mnuname = "EditDV" Then

                    Dim cmdEditDV As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.EditDV")

                    Dim Fsname2 = fsInst.DefaultFileSys.StringToName(Application.StartupPath & "\edit32.png", 0, Nothing)
                    Dim stream2 = fsInst.DefaultFileSys.OpenFile(Fsname2, 65, Nothing, Nothing).GetStream()
                    Dim icon2 = uiInst.CreateIconFromIStream(stream2)
                    ' A new EditDV command goes into the file bar at position 0. Both branches
                    ' clear Hidden and Offline so the button shows and can be used.
                    If cmdEditDV Is Nothing Then
                        cmdEditDV = uiInst.CmdManager.Cmds.AddNew2(cmdId, 0, PdfEditorCommandHandlerobj)

                        If cmdEditDV Is Nothing Then
                            Exit Sub
                        End If

                        cmdEditDV.Title = My.Resources.Viewer_EditDV
                        cmdEditDV.Icon = icon2
                        cmdEditDV.Tip = My.Resources.Viewer_EditDV_Tip
                        pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.file").InsertItem(cmdEditDV, 0, 2, 1, 0)
                        cmdEditDV.Hidden = False
                        cmdEditDV.Offline = False
                    Else


                        If pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.file").FindFirstItemByCmdName("cmd.EditDV") Is Nothing Then
                            pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.file").InsertItem(cmdEditDV, 0, 2, 1, 0)
                        End If

                        cmdEditDV.Title = My.Resources.Viewer_EditDV
                        cmdEditDV.Icon = icon2
                        cmdEditDV.Tip = My.Resources.Viewer_EditDV_Tip
                        cmdEditDV.Hidden = False
                        cmdEditDV.Offline = False
                    End If


                ElseIf mnuname = "SearchDV" Then

                    Dim cmdSearchDV As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SearchDV")

                    Dim Fsname2 = fsInst.DefaultFileSys.StringToName(Application.StartupPath & "\search.png", 0, Nothing)
                    Dim stream2 = fsInst.DefaultFileSys.OpenFile(Fsname2, 65, Nothing, Nothing).GetStream()
                    Dim icon2 = uiInst.CreateIconFromIStream(stream2)
                    ' The search command is inserted into the view bar at position 5. Its title
                    ' and tip are literal strings, not resources. Only the existing-command branch
                    ' clears Hidden and Offline.
                    If cmdSearchDV Is Nothing Then
                        cmdSearchDV = uiInst.CmdManager.Cmds.AddNew2(cmdId, 0, PdfEditorCommandHandlerobj)

                        If cmdSearchDV Is Nothing Then
                            Exit Sub
                        End If

                        cmdSearchDV.Title = "Find.."
                        cmdSearchDV.Icon = icon2
                        cmdSearchDV.Tip = "Find"

                        pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.view").InsertItem(cmdSearchDV, 5, 2, 1, 1)

                    Else


                        If pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.view").FindFirstItemByCmdName("cmd.SearchDV") Is Nothing Then
                            pdfctrl.Inst.ActiveMainView.CmdBar("cmdbar.view").InsertItem(cmdSearchDV, 5, 2, 1, 1)
                        End If

                        cmdSearchDV.Title = "Find.."
                        cmdSearchDV.Icon = icon2
                        cmdSearchDV.Tip = "Find.."
                        cmdSearchDV.Hidden = False
                        cmdSearchDV.Offline = False
                    End If


                ElseIf mnuname = "Save_As1" Then


                    Dim FSNAME As PDFXEdit.IAFS_Name = fsInst.DefaultFileSys.StringToName(Application.StartupPath & "\Save-32.png", 0, Nothing)
                    Dim STREAM As PDFXEdit.IStream = fsInst.DefaultFileSys.OpenFile(FSNAME, 65, Nothing, Nothing).GetStream()
                    Dim Cmd_sv_as_1 As PDFXEdit.IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.Save_As1")
                    Dim ICON As PDFXEdit.IUIX_Icon = uiInst.CreateIconFromIStream(STREAM)
                    ' Save_As1 is only registered or refreshed here. CreateDropDownMenu places it
                    ' in the file bar with its save-target submenu.
                    If Cmd_sv_as_1 Is Nothing Then
                        Cmd_sv_as_1 = uiInst.CmdManager.Cmds.AddNew2(cmdId, 0, PdfEditorCommandHandlerobj)
                        If Cmd_sv_as_1 Is Nothing Then
                            Exit Sub
                        End If

                        Cmd_sv_as_1.Title = My.Resources.PDFviewer_SaveAs
                        Cmd_sv_as_1.Icon = ICON
                        Cmd_sv_as_1.Tip = My.Resources.Viewer_SaveAs_Tip
                        Cmd_sv_as_1.Offline = False
                        Cmd_sv_as_1.Hidden = False
                    Else

                        Cmd_sv_as_1.Title = My.Resources.PDFviewer_SaveAs
                        Cmd_sv_as_1.Icon = ICON
                        Cmd_sv_as_1.Tip = My.Resources.Viewer_SaveAs_Tip
                        Cmd_sv_as_1.Hidden = False

                        Cmd_sv_as_1.Offline = False

                        ' Same lock, walk and unhide sequence as the Save_As branch, applied to
                        ' cmd.Save_As1.
                        pdfctrl.Inst.LockCmdCustomizationEvent()
                        uiInst.CmdManager.LockAllPanesUpdates()
                        Try
                        Dim id = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.CmdPane(PDFXEdit.UIX_CmdPaneSides.uixPaneTop).Item(1).Item(0).FindFirstItemByCmdName("cmd.Save_As1")
                        If Not id Is Nothing Then
                            id.Cmd.Hidden = False
                            id.Cmd.Offline = False
                        End If

                        Finally
                        uiInst.CmdManager.UnlockAllPanesUpdates()
                        pdfctrl.Inst.UnlockCmdCustomizationEvent()
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            ' Logs the menu name, then uses the AUX extension to turn the exception's HRESULT into
            ' readable text for the log. An exception raised in this block is not caught here.
            WriteLog(mnuname)
            WriteLogError(LogLocation.Client, ex)
            Dim aux2 As PDFXEdit.IAUX_Inst
            aux2 = pdfctrl.Inst.GetExtension("AUX")
            WriteLog("auxInst created")
            Dim aux3 As String
            aux3 = aux2.FormatHRESULT(ex.HResult, 0)
            WriteLog("aux msg:" & aux3)
        End Try
    End Sub
    ''' <summary>
    ''' On close, saves the user's panel, zoom, layout and window-size preferences, then frees the
    ''' stream, settings and control used by this viewer. Each write goes through objUserDefaults
    ''' for strUserId. A failure at any step is logged and skips the steps after it.
    ''' </summary>
    Private Sub FrmViewer_new_FormClosing(sender As Object, e As FormClosingEventArgs)
        Try
            ' A hidden or auto-hidden panel is made visible again, but the state it had before is
            ' what gets saved. The Show flags are stored as the strings "True" or "False".
            If dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.KeepDocumentOpenInPDFViewer, New MelranexBL.MelranexUserSettings.UserSettings.PanelWindowCollection With {.ViewerRightPanelVisibility = MelranexBL.MelranexUserSettings.UserSettings.PanelShowHide.Hide, .ShowProfile = IIf(ProfileWindow.Visible = True, "True", "False"), .ShowDocumentNotes = IIf(DocNotesWindow.Visible = True, "True", "False"), .ShowDescription = IIf(grpDesc.Visible = True, "True", "False")})

            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.KeepDocumentOpenInPDFViewer, New MelranexBL.MelranexUserSettings.UserSettings.PanelWindowCollection With {.ViewerRightPanelVisibility = MelranexBL.MelranexUserSettings.UserSettings.PanelShowHide.AutoHide, .ShowProfile = IIf(ProfileWindow.Visible = True, "True", "False"), .ShowDocumentNotes = IIf(DocNotesWindow.Visible = True, "True", "False"), .ShowDescription = IIf(grpDesc.Visible = True, "True", "False")})

            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.KeepDocumentOpenInPDFViewer, New MelranexBL.MelranexUserSettings.UserSettings.PanelWindowCollection With {.ViewerRightPanelVisibility = MelranexBL.MelranexUserSettings.UserSettings.PanelShowHide.Visible, .ShowProfile = IIf(ProfileWindow.Visible = True, "True", "False"), .ShowDocumentNotes = IIf(DocNotesWindow.Visible = True, "True", "False"), .ShowDescription = IIf(grpDesc.Visible = True, "True", "False")})

            End If
            'save Thumbnail visibility for next time
            If pdfctrl.GetPaneVisibility("pageThumbnailsView") = PDFXEdit.UIX_CmdItemVisibility.uixItemVisibilityDefault Then
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SaveThumbnailPanelVisibility, PanelShowHide.Visible)
            Else
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SaveThumbnailPanelVisibility, PanelShowHide.Hide)
            End If
            'save Signature visibility for next time
            If pdfctrl.GetPaneVisibility("signaturesView") = PDFXEdit.UIX_CmdItemVisibility.uixItemVisibilityDefault Then
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SaveSignaturePanelVisibility, PanelShowHide.Visible)
            Else
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SaveSignaturePanelVisibility, PanelShowHide.Hide)
            End If
            ' The inner Try ignores errors reading zoom and layout, such as a document with no
            ' active view, so the rest of the closing work still runs.
            Try
                If Not pdfctrl.Doc Is Nothing Then
                    Dim layoutManager As PDFXEdit.IPXV_PagesLayoutManager
                    layoutManager = pdfctrl.Doc.ActiveView.PagesView.Layout
                    objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ZoomMode, layoutManager.ZoomMode)
                    objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ViewerLayoutMode, layoutManager.LayoutMode)
                End If
            Catch ex As Exception
            End Try
            Dim MaxFrom As Int16
            If Me.WindowState = FormWindowState.Maximized Then
                MaxFrom = 1
            Else
                MaxFrom = 0
            End If
            ' Size is not saved when the window is minimized. This keeps the minimized size and
            ' position from being stored.
            If Me.WindowState <> FormWindowState.Minimized Then
                If MaxFrom = 1 Then
                    ' When maximized, the first four saved fields are kept and only the flag
                    ' changes. Example: "800,600,10,20,0" becomes "800,600,10,20,1". PreviewSize
                    ' must already hold at least four comma-separated parts; otherwise the index
                    ' fails, the outer Catch logs it, and the cleanup below is skipped.
                    PreviewSize = PreviewSize.Split(New Char() {","c})(0).ToString + "," + PreviewSize.Split(New Char() {","c})(1).ToString + "," + PreviewSize.Split(New Char() {","c})(2).ToString + "," + PreviewSize.Split(New Char() {","c})(3).ToString + "," + CStr(MaxFrom)
                Else
                    ' Normal state stores width, height, X, Y and 0. Example: a 1024x768 window at
                    ' (50,40) is saved as "1024,768,50,40,0".
                    PreviewSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & CStr(MaxFrom)
                End If
                objUserDefaults.SetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ViewerPreviewAppSize, PreviewSize)
            End If
            ' Drops this form's entry, keyed by strFileId, from the table of open viewers.
            hstfrmPdfviewer.Remove(strFileId)

            ' The stream is closed, disposed and set to Nothing so it is not used again after the
            ' form closes.
            If Not memorystreamPDFViewer Is Nothing Then
                memorystreamPDFViewer.Close()
                memorystreamPDFViewer.Dispose()
                memorystreamPDFViewer = Nothing
            End If
            'Save the user's settings
            Dim sSettingsPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Melranex\settings.dat"
            pdfctrl.Inst.SaveUserSettings(pdfctrl.Inst.CreateString(sSettingsPath), 0)
            ' The SDK instance is shut down only when fCustomInitSDK is set.
            If fCustomInitSDK Then
                pdfctrl.Inst.Shutdown(0)
            End If
            ' A full collection runs and waits for pending finalizers before the control is
            ' disposed, so finalization of released objects has finished first.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            pdfctrl.Dispose()

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the profile panel into edit mode: it shows the profile lookup, allows editing,
    ''' shows the Save and Cancel buttons, and clears the window caption.
    ''' </summary>
    Private Sub cmdEditProfile_Click(sender As Object, e As EventArgs) Handles cmdEditProfile.Click
        Try

            ProfileProperties1.Show_lkpProfile = True
            ProfileProperties1.AllowEdit = True
            btnSaveProfile.Visible = True
            btnCancel.Visible = True
            ProfileWindow.Text = ""
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

End Class
