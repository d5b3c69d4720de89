' Adds the editor form's custom commands and its JavaScript search text to the embedded PDF
' editor's toolbars and menus. CreateMenuCommand registers or refreshes one named command and
' places it in the File toolbar, CreateDropDownMenu builds a Save-copy button with a two-entry
' submenu, and InsertMenuCommand adds an existing command ID to the View or File menu. Commands
' created here are bound to the shared PdfEditorCommandHandlerobj, and CreateDropDownMenu is the
' only shown code that assigns a new instance to it. Each refresh of a toolbar item happens
' between lock and unlock calls on the customization events and pane updates.
Imports PDFXEdit
Imports DVCommon
Partial Public Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a three-line script for the editor's JavaScript search object: refine and case
    ''' matching are switched off, then the escaped text is queried against the active document.
    ''' </summary>
    Public Function GetJavascript(searchText As String) As String
        Try
            Dim strSearch As New System.Text.StringBuilder()
            ' Nothing becomes an empty string. Backslashes are doubled first, so the backslashes
            ' added later for quotes and line breaks are not doubled again. For example, the input
            ' a"b becomes a\"b, and a line feed becomes the two characters \n, which keeps the
            ' text inside one JavaScript string literal.
            Dim safeText As String = If(searchText, "").Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n")
            strSearch.AppendLine("search.refine = false")
            strSearch.AppendLine("search.matchCase = false")
            ' Example: for the input report the result line is search.query("report",
            ' "ActiveDoc");
            strSearch.AppendLine(String.Format("search.query(""{0}"", ""ActiveDoc"");", safeText))

            Return strSearch.ToString()
        Catch ex As Exception
            ' After logging, control reaches End Function, so the caller receives Nothing rather
            ' than a script.
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sets up the command chosen by mnuname. Most branches load a 32-pixel PNG from the
    ''' application folder as the icon, look the command up by its registered name, and take one of
    ''' two paths. If the command exists, its title and icon are refreshed, it is added to the File
    ''' toolbar unless an item with cmdId is already there, and its top-pane item is made visible.
    ''' If it does not exist, a new command is created with cmdId and the shared handler and
    ''' inserted without a duplicate check. An unmatched name does nothing.
    ''' </summary>
    Public Sub CreateMenuCommand(cmdId As Integer, mnuname As String)

        Try
            ' Every branch below goes through the command collection, so the method quits quietly
            ' until the UI extension has a command manager.
            If uiInst.CmdManager Is Nothing OrElse uiInst.CmdManager.Cmds Is Nothing Then
                Exit Sub
            End If
            If mnuname = "checkin" Then
                Dim checkinCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuCheckin")
                ' The icon file path is the application's startup folder plus a fixed file name,
                ' so each PNG must ship next to the executable. A missing file throws, and the
                ' Catch block handles it before any command is touched.
                Dim pIFile As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\CheckIn32.png"))
                Dim pStream As IStream = fsInst.DefaultFileSys.OpenFile(pIFile, 65).GetStream
                Dim IconCheckin As IUIX_Icon = uiInst.CreateIconFromIStream(pStream)

                ' If the command exists, it is updated in place. Otherwise a new one is registered
                ' under cmdId in the Else path.
                If Not (checkinCmd Is Nothing) Then
                    checkinCmd.Title = My.Resources.app_checkin1
                    checkinCmd.Icon = IconCheckin

                    ' The lookup by cmdId keeps repeated calls from adding a second toolbar item.
                    ' The insert position 0 puts check-in first in the File toolbar.
                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(checkinCmd, 0, 2, 1, 0)
                    End If
                    ' The two locks are released in reverse order at the end of this block, so the
                    ' Hidden and Offline changes are applied as one update instead of redrawing
                    ' the panes after each property.
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    ' The item is looked up in the top command pane of the frame at index
                    ' MainFrmCntforEditor - 1, not in the active view's toolbar used above, so
                    ' MainFrmCntforEditor must be at least 1 when this runs.
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SubMenuCheckin")
                    If mnuCommand IsNot Nothing Then
                        ' Hidden and Offline are both cleared, so the command shows and can be
                        ' used.
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    ' AddNew2 ties the new command to cmdId and to whatever handler
                    ' PdfEditorCommandHandlerobj holds now, and that handler receives its
                    ' execution.
                    Dim checkinCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    ' If registration fails, the method stops without inserting a toolbar item,
                    ' and the loaded icon goes unused.
                    If checkinCmd1 Is Nothing Then
                        Exit Sub
                    End If

                    checkinCmd1.Title = My.Resources.app_checkin1
                    checkinCmd1.Icon = IconCheckin
                    ' A newly created command is inserted with no FindFirstItemByCmdID check, so a
                    ' second call before the command can be found by name would add it again.
                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(checkinCmd1, 0, 2, 1, 0)

                End If

            ElseIf mnuname = "undocheckout" Then
                ' Undo-checkout uses position 1 in the File toolbar, right after check-in at 0.
                Dim UndoCheckoutCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuUndoCheckout")
                Dim pFileUndoCheckout As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\undo_Checkout_32.png"))
                Dim pStreamundoCheckout As IStream = fsInst.DefaultFileSys.OpenFile(pFileUndoCheckout, 65).GetStream
                Dim IconUndoCheckout As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamundoCheckout)
                If UndoCheckoutCmd IsNot Nothing Then
                    UndoCheckoutCmd.Title = My.Resources.frmAudit_Events_Items22
                    UndoCheckoutCmd.Icon = IconUndoCheckout
                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(UndoCheckoutCmd, 1, 2, 1, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SubMenuUndoCheckout")
                    If mnuCommand IsNot Nothing Then
                        ' Unlike the other branches, an existing undo-checkout item is hidden and
                        ' taken offline here, while a newly created one is left as AddNew2 made
                        ' it.
                        mnuCommand.Cmd.Hidden = True
                        mnuCommand.Cmd.Offline = True
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    Dim UndoCheckoutCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If UndoCheckoutCmd1 Is Nothing Then
                        Exit Sub
                    End If
                    UndoCheckoutCmd1.Title = My.Resources.frmAudit_Events_Items22
                    UndoCheckoutCmd1.Icon = IconUndoCheckout
                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(UndoCheckoutCmd1, 1, 2, 1, 0)
                End If
            ElseIf mnuname = "savepdfasdoc" Then
                Dim savepdfasdocCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SavePDFasDoc")
                Dim pFileConvertToDocx As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\docx_32.png"))
                Dim pStreamConDocx As IStream = fsInst.DefaultFileSys.OpenFile(pFileConvertToDocx, 65).GetStream
                Dim IconConDocx As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamConDocx)
                ' The three conversion branches share this pattern and differ only in name, icon,
                ' fixed English title and toolbar position: 4 for Word, 5 for Excel and 6 for
                ' PowerPoint.
                If savepdfasdocCmd IsNot Nothing Then
                    savepdfasdocCmd.Title = "Convert to Word"
                    savepdfasdocCmd.Icon = IconConDocx
                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savepdfasdocCmd, 4, 2, 1, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SavePDFasDoc")
                    If mnuCommand IsNot Nothing Then
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    Dim savepdfasdocCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If savepdfasdocCmd1 Is Nothing Then
                        Exit Sub
                    End If
                    savepdfasdocCmd1.Title = "Convert to Word"
                    savepdfasdocCmd1.Icon = IconConDocx
                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savepdfasdocCmd1, 4, 2, 1, 0)

                End If
            ElseIf mnuname = "savepdfasxlsx" Then
                Dim savepdfasxlscmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SavePDFasXlsx")
                Dim pfileConvertxlsx As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\xlsx_32.png"))
                Dim pStreamConXlsx As IStream = fsInst.DefaultFileSys.OpenFile(pfileConvertxlsx, 65).GetStream
                Dim IconConXlsx As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamConXlsx)
                If savepdfasxlscmd IsNot Nothing Then
                    savepdfasxlscmd.Title = "Convert to Excel"
                    savepdfasxlscmd.Icon = IconConXlsx
                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savepdfasxlscmd, 5, 2, 1, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SavePDFasXlsx")
                    If mnuCommand IsNot Nothing Then
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    Dim savepdfasxlscmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If savepdfasxlscmd1 Is Nothing Then
                        Exit Sub
                    End If
                    savepdfasxlscmd1.Title = "Convert to Excel"
                    savepdfasxlscmd1.Icon = IconConXlsx
                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savepdfasxlscmd1, 5, 2, 1, 0)
                End If
            ElseIf mnuname = "savepdfaspptx" Then
                Dim savepdfasppc As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SavePDFasPptx")
                Dim pFileConvertppc As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\pptx_32.png"))
                Dim pStreamConppc As IStream = fsInst.DefaultFileSys.OpenFile(pFileConvertppc, 65).GetStream
                Dim IconConppc As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamConppc)
                If savepdfasppc IsNot Nothing Then
                    savepdfasppc.Title = "Convert to Powerpoint"
                    savepdfasppc.Icon = IconConppc
                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savepdfasppc, 6, 2, 1, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SavePDFasPptx")
                    If mnuCommand IsNot Nothing Then
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    Dim savepdfasppc1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If savepdfasppc1 Is Nothing Then
                        Exit Sub
                    End If
                    savepdfasppc1.Title = "Convert to Powerpoint"
                    savepdfasppc1.Icon = IconConppc
                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savepdfasppc1, 6, 2, 1, 0)
                End If

            ElseIf mnuname = "import" Then
                Dim ImportCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuImport")
                Dim pFileImport As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\Save-32.png"))
                Dim pStreamImport As IStream = fsInst.DefaultFileSys.OpenFile(pFileImport, 65).GetStream
                Dim IconImport As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamImport)
                ' The existing import command takes its title from the save-button caption
                ' resource, so it shows as a save action in the toolbar.
                If ImportCmd IsNot Nothing Then
                    ImportCmd.Title = My.Resources.pdfeditor_SavebuttonCap
                    ImportCmd.Icon = IconImport
                    ' In this branch the duplicate check and the insert both use the frame's top
                    ' pane at position 6, not CmdBar2(nIDS(IDS.cmdbar_file)). A newly created import command
                    ' goes into CmdBar2 at position 1 instead.
                    If pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).InsertItem(ImportCmd, 6, 2, 1, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SubMenuImport")
                    If mnuCommand IsNot Nothing Then
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    ' A new import command goes into the File toolbar at position 1, which the
                    ' undo-checkout and SaveAsNewToDv branches also use.
                    Dim ImportCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If ImportCmd1 Is Nothing Then
                        Exit Sub
                    End If
                    ImportCmd1.Title = My.Resources.pdfeditor_SavebuttonCap
                    ImportCmd1.Icon = IconImport
                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(ImportCmd1, 1, 2, 1, 0)


                End If
            ElseIf mnuname = "docprof" Then
                ' The document profile, note and description commands are only registered, with a
                ' title and no icon or toolbar item. An existing command with the name is left
                ' untouched, not retitled.
                If uiInst.CmdManager.Cmds.Find("cmd.SubMenuDocProf") IsNot Nothing Then
                    Exit Sub
                End If
                Dim docprofCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                If docprofCmd1 Is Nothing Then
                    Exit Sub
                End If
                ' With no insert here, these commands reach a menu only through a separate call
                ' such as InsertMenuCommand with the same cmdId.
                docprofCmd1.Title = My.Resources.PDFEditor_DocProfile

            ElseIf mnuname = "docnote" Then
                If uiInst.CmdManager.Cmds.Find("cmd.SubMenuDocNote") IsNot Nothing Then
                    Exit Sub
                End If
                Dim docnoteCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                If docnoteCmd1 Is Nothing Then
                    Exit Sub
                End If
                docnoteCmd1.Title = My.Resources.clsGrid_WFCap_DocNote
            ElseIf mnuname = "docdesc" Then
                If uiInst.CmdManager.Cmds.Find("cmd.SubMenuDocDesc") IsNot Nothing Then
                    Exit Sub
                End If
                Dim docdescCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                If docdescCmd1 Is Nothing Then
                    Exit Sub
                End If
                docdescCmd1.Title = My.Resources.PDFEditor_DocDesc
            ElseIf mnuname = "Save_As_Editor" Then
                'Not in use
            ElseIf mnuname = "OCRDocument" Then
                ' OCR uses position 4, the same slot as the Word conversion. If both are added,
                ' their order depends on which call runs first.
                Dim OCRDocumentCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.OCRDocument")
                Dim pFileOCR As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\ocr_32.png"))
                Dim pStreamOCR As IStream = fsInst.DefaultFileSys.OpenFile(pFileOCR, 65).GetStream
                Dim IconOCR As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamOCR)
                If OCRDocumentCmd IsNot Nothing Then
                    OCRDocumentCmd.Title = "OCR Document"

                    OCRDocumentCmd.Icon = IconOCR

                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(OCRDocumentCmd, 4, 2, 1, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.OCRDocument")
                    If mnuCommand IsNot Nothing Then
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    Dim OCRDocumentCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If OCRDocumentCmd1 Is Nothing Then
                        Exit Sub
                    End If
                    OCRDocumentCmd1.Title = "OCR Document"

                    OCRDocumentCmd1.Icon = IconOCR

                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(OCRDocumentCmd1, 4, 2, 1, 0)

                End If
            ElseIf mnuname = "SaveCopyToMelranexEditor" Then
                'Not in use
            ElseIf mnuname = "SaveAsNewToDv" Then
                ' SaveAsNewToDv is the only branch that sets a tooltip, and it inserts with the
                ' last three arguments as 0 instead of the 2, 1, 0 the other branches pass.
                Dim savetoclientCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.SaveAsNewToDv")
                Dim pFileSaveAs As IAFS_Name = fsInst.DefaultFileSys.StringToName(CStr(Application.StartupPath & "\save-as-client_32.png"))
                Dim pStreamSaveAs As IStream = fsInst.DefaultFileSys.OpenFile(pFileSaveAs, 65).GetStream
                Dim IconSaveAs As IUIX_Icon = uiInst.CreateIconFromIStream(pStreamSaveAs)
                If savetoclientCmd IsNot Nothing Then
                    savetoclientCmd.Title = "Save As"
                    savetoclientCmd.Tip = "Save as a new document to Melranex"
                    savetoclientCmd.Icon = IconSaveAs

                    If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdID(cmdId) Is Nothing Then
                        pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savetoclientCmd, 1, 0, 0, 0)
                    End If
                    pdfctrl.Inst.LockCmdCustomizationEvent()
                    uiInst.CmdManager.LockAllPanesUpdates()
                    Dim mnuCommand As IUIX_CmdItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(UIX_CmdPaneSides.UIX_CmdPaneTop)(1)(0).FindFirstItemByCmdName("cmd.SaveAsNewToDv")
                    If mnuCommand IsNot Nothing Then
                        mnuCommand.Cmd.Hidden = False
                        mnuCommand.Cmd.Offline = False
                    End If
                    uiInst.CmdManager.UnlockAllPanesUpdates()
                    pdfctrl.Inst.UnlockCmdCustomizationEvent()
                Else
                    Dim savetoclientCmd1 As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdId, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                    If savetoclientCmd1 Is Nothing Then
                        Exit Sub
                    End If
                    savetoclientCmd1.Title = "Save As"
                    savetoclientCmd1.Tip = "Save as a new document to Melranex"
                    savetoclientCmd1.Icon = IconSaveAs

                    pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).InsertItem(savetoclientCmd1, 1, 0, 0, 0)
                End If
            End If
        Catch ex As Exception
            ' The error handler asks the editor's AUX extension to format the exception's HRESULT
            ' into readable text for the log.
            Dim aux = CType(pdfctrl.Inst.GetExtension("AUX"), IAUX_Inst)
            WriteLog("auxInst created")

            Dim strMsg As String = aux.FormatHRESULT(ex.HResult, 0)
            WriteLog("aux msg:" + strMsg)
            ' A message box with the full exception text appears only when show_error is True.
            ' Otherwise the failure is only logged.
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the two Save-copy commands if needed, then adds a Save_As_Editor button to the
    ''' File toolbar with a submenu that lists them, separated by dividers.
    ''' </summary>
    Public Sub CreateDropDownMenu()
        Try
            ' This lookup runs before any command is created, so the Save_As_Editor command itself
            ' must already be registered for the button inserted below to point at a command.
            Dim Save_As_EditorCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.Find("cmd.Save_As_Editor")
            Dim SavetoMelranex_EditorCmd As IUIX_CmdMenu
            ' A new handler instance replaces the shared field on every call. Commands that
            ' CreateMenuCommand creates afterwards are bound to this instance.
            PdfEditorCommandHandlerobj = New PdfEditorCommandHandler

            ' Both IDs are resolved from their string names up front, because the submenu entries
            ' below are inserted by ID whether or not the commands were created in this call.
            Dim cmdIdClient As Integer = pdfctrl.Inst.Str2ID("cmd.Save_As_Editor.SaveToMelranex_Editor", True)
            Dim cmdIdLocal As Integer = pdfctrl.Inst.Str2ID("cmd.Save_As_Editor.SaveToLocalComputer_Editor", True)
            ' And evaluates both lookups. The pair is created only when neither command exists, so
            ' if just one of them is registered, neither is added again.
            If uiInst.CmdManager.Cmds.Find("cmd.Save_As_Editor.SaveToMelranex_Editor") Is Nothing And uiInst.CmdManager.Cmds.Find("cmd.Save_As_Editor.SaveToLocalComputer_Editor") Is Nothing Then
                Dim SaveCopyToMelranexCmdNew As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdIdClient, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                SaveCopyToMelranexCmdNew.Title = "Save Copy To Melranex"
                SaveCopyToMelranexCmdNew.Tip = "Save Copy To Melranex"


                Dim SaveToLocalComputerCmd As IUIX_Cmd = uiInst.CmdManager.Cmds.AddNew2(cmdIdLocal, UIX_CmdTypes.UIX_CmdNormal, PdfEditorCommandHandlerobj)
                SaveToLocalComputerCmd.Title = "Save Copy To Local Computer"
                SaveToLocalComputerCmd.Tip = "Save Copy To Local Computer"

            End If
            ' The button and submenu are built once. A later call finds the Save_As_Editor item
            ' and skips this block.
            If pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file)).FindFirstItemByCmdName("cmd.Save_As_Editor") Is Nothing Then
                Dim mnu As IUIX_CmdItem
                ' This inserts into the first sub-bar of the File toolbar at position 2. The
                ' returned item is needed to attach the submenu.
                mnu = pdfctrl.Inst.ActiveMainView.CmdBar2(nIDS(IDS.cmdbar_file))(0).InsertItem(Save_As_EditorCmd, 2, 768, 768)
                SavetoMelranex_EditorCmd = uiInst.CreateCmdMenu

                mnu.SubMenu = SavetoMelranex_EditorCmd

                ' The submenu order is the copy-to-server entry, a separator, the local-computer
                ' entry, and a trailing separator. Positions 1 and 2 are given explicitly.
                SavetoMelranex_EditorCmd.InsertItem2(cmdIdClient, 1, 0, 0, Nothing)

                SavetoMelranex_EditorCmd.InsertSeparator()

                SavetoMelranex_EditorCmd.InsertItem2(cmdIdLocal, 2, 0, 0, Nothing)

                SavetoMelranex_EditorCmd.InsertSeparator()

            End If

        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the command cmdId once to a menu of the active main frame. For "view" it goes right
    ''' after the page-thumbnails entry, and for any other mnuname right after the Save As entry of
    ''' the File menu.
    ''' </summary>
    Public Sub InsertMenuCommand(cmdId As Integer, mnuname As String)
        Try
            ' Without an active main frame there is no menu bar to search, so the call does
            ' nothing.
            If pdfctrl.Inst.ActiveMainFrm Is Nothing Then
                Exit Sub
            End If

            If mnuname = "view" Then
                Dim mnuCommand As IUIX_CmdItem
                mnuCommand = pdfctrl.Inst.ActiveMainFrm.View.MenuBar.FindFirstItemByCmdName("cmd.view")
                If mnuCommand Is Nothing Then
                    Exit Sub
                End If
                ' FindFirstItemByCmdID returns -1 when the ID is absent, so the insert happens
                ' only on the first call for a given cmdId.
                If mnuCommand.SubMenu.FindFirstItemByCmdID(cmdId, False) = -1 Then ' not yet added
                    Dim pos As Integer
                    ' The anchor's index is turned into the slot after it. Example: if page
                    ' thumbnails sits at index 3, pos becomes 4 and the new entry follows it
                    ' directly.
                    pos = mnuCommand.SubMenu.FindFirstItemByCmdName("cmd.view.pageThumbnails")
                    ' When the anchor is not found, pos keeps the negative value returned by the
                    ' search and is passed to InsertItem2 unchanged.
                    If pos >= 0 Then pos = pos + 1
                    pdfctrl.Inst.ActiveMainFrm.View.MenuBar.FindFirstItemByCmdName("cmd.view").SubMenu.InsertItem2(cmdId, pos, 0, 0, Nothing)
                End If
            Else
                Dim mnuCommand As IUIX_CmdItem
                ' Every mnuname other than "view" takes this File-menu branch, so an unknown name
                ' still adds the command to the File menu.
                mnuCommand = pdfctrl.Inst.ActiveMainFrm.View.MenuBar.FindFirstItemByCmdName("cmd.file")

                If mnuCommand Is Nothing Then
                    Exit Sub
                End If
                If mnuCommand.SubMenu.FindFirstItemByCmdID(cmdId, False) = -1 Then ' not yet added
                    Dim pos As Integer
                    ' The same index-plus-one rule places the command just below Save As. Example:
                    ' Save As at index 5 gives pos 6.
                    pos = mnuCommand.SubMenu.FindFirstItemByCmdName("cmd.saveAs")
                    If pos >= 0 Then pos = pos + 1
                    pdfctrl.Inst.ActiveMainFrm.View.MenuBar.FindFirstItemByCmdName("cmd.file").SubMenu.InsertItem2(cmdId, pos, 0, 0, Nothing)

                End If
            End If
        Catch ex As Exception


            ' The handler logs the formatted HRESULT text and the full exception text, then shows
            ' the exception only when show_error is True.
            Dim aux = CType(pdfctrl.Inst.GetExtension("AUX"), IAUX_Inst)
            WriteLog("auxInst created")

            Dim strMsg As String = aux.FormatHRESULT(ex.HResult, 0)
            WriteLog("aux msg:" + strMsg)
            'dump error info to log
            WriteLog(ex.ToString)

            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
