' Files the PDF editor's open document into the document store through the frmAddFileFolder import
' dialog, then moves the editor onto the filed copy. savenewdoc writes the document to a numbered
' temp file in the strfladrs folder and sets up the dialog according to the focused explorer node,
' search tab or ParentID. It then reads back the imported file ID and name, marks the record
' checked out, copies the file to the checkout folder, reopens it and reshapes the PDF-XChange
' command bars. The two save-as methods save into the shared _FileMemorystream, write it below the
' DefDwnldPath setting and import it through the drop-folder dialog; the second also files and
' checks out a copy. The methods share the form fields strmode, strfladrs, FileID, FileName,
' strFullParentIDPath and blnfromEventSaveDest, and leave strmode as "EDIT" with strfladrs as a
' full file path, which changes how the next call behaves.
Imports PDFXEdit
Imports System.IO
Imports DevExpress.XtraBars
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Imports System.ComponentModel

Partial Public Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' blnclosing is True when the form is closing. In that case the checkout-folder copy, the
    ''' checkout flag, the reopen and the toolbar changes are skipped, and the temp file is always
    ''' deleted.
    ''' </summary>
    Public Sub savenewdoc(ByVal blnclosing As Boolean)
        Dim objfrmImportDocument As frmAddFileFolder
        Dim strReturnPath() As String
        Dim strFullPath As String
        Try
            ' Only these three modes file a new record. Any other mode, including the "EDIT" this
            ' method sets after a successful import, falls through to Checkin(False).
            If strmode = "NEW" Or strmode = "Compare" Or strmode = "OpenDoc" Then
                If pdfctrl.Doc Is Nothing Then Exit Sub
                ' The loop takes the first free name. If newPDFDocument.pdf and
                ' newPDFDocument_1.pdf both exist, it stops at newPDFDocument_2.pdf with count
                ' left at 3.
                strFullPath = strfladrs & "\newPDFDocument.pdf"
                Dim count As Integer = 1
                Do While System.IO.File.Exists(strFullPath)
                    strFullPath = strfladrs & "\newPDFDocument_" & count & ".pdf"
                    count += 1
                Loop
                ' The document is written to disk first because the import dialog takes files by
                ' path, not from memory.
                pdfctrl.Doc.CoreDoc.WriteToFile(strFullPath, Nothing, 0)
                ' If the condition below holds but the OpenDoc/AllowSendToEditor test fails, this
                ' parameterless dialog is the one shown, with no file added.
                objfrmImportDocument = New frmAddFileFolder
                ' Or does not short-circuit, so every FocusedNode and RootNode Tag here is read
                ' even when ParentID is "DV". A focused tree node must therefore exist whenever
                ' this line runs.
                If (ParentID = "DV" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWRA" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MW" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWPS" _
                Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWRL" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWPSL" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWFLFD" Or MainModule.objMain.trvExplorer.FocusedNode.RootNode.Tag = "MW" _
                    OrElse MainModule.objMain.tcmain.SelectedTabPage.Tag = "<Search>") Or MainModule.objMain.trvExplorer.FocusedNode.RootNode.Tag = "SHAREDSPACE" Or MainModule.objMain.trvExplorer.FocusedNode.RootNode.Tag.ToString = "WORKFLOW" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "WFLOWATM" _
                Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "WFLOWPBM" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "WFLOWMW" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWFLFD" _
                Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWFD" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWFL" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWPSL" _
                Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWSR" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWRAC" Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWRAN" _
                Or MainModule.objMain.trvExplorer.FocusedNode.Tag = "MWRAA" Then

                    ' AllowSendToEditor is compared as the string "0". Any other value skips the
                    ' drop-folder setup.
                    If strmode = "OpenDoc" And MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.AllowSendToEditor, Nothing).ToString = "0" Then

                        objfrmImportDocument = New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")


                        Dim arrImpFilesFolders As New ArrayList

                        objfrmImportDocument.rdgFiling.Enabled = True

                        objfrmImportDocument.GetSection()

                        ' The value is the index of the last backslash in the temp folder path.
                        ' For C:\Tmp\Ed\newPDFDocument.pdf the folder is C:\Tmp\Ed, which gives 6.
                        objfrmImportDocument.intFolderPathLength = Path.GetDirectoryName(strFullPath).ToString.LastIndexOf("\")
                        ' The wait dialog and wait cursor cover only the list-building and profile
                        ' steps. Both are closed before the dialog is shown.
                        MainModule.WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)

                        MainModule.WaitCursor()
                        arrImpFilesFolders.Add(strFullPath)

                        objfrmImportDocument.AddFileFolder(arrImpFilesFolders, Nothing)
                        objfrmImportDocument.arrImpFilesFolders.Add(strFullPath)
                        ' Profile properties and workflow are filled only when a profile is
                        ' already selected in the lookup.
                        If objfrmImportDocument.PropProf.lkpProfile.EditValue IsNot Nothing Then
                            objfrmImportDocument.AddProfPro(False)
                            objfrmImportDocument.FillWF()
                        End If

                        MainModule.WaitDialogFormClose(False)
                        MainModule.DefaultCursorSB()
                        objfrmImportDocument.arrImpFilesFolders.AddRange(arrImpFilesFolders)

                    End If

                Else

                    ' The dialog is bound to ParentID. Its section comes from the Tag of the child
                    ' tab control's selected page, or is empty when the current main tab has no
                    ' control keyed "tcChild".
                    objfrmImportDocument = New frmAddFileFolder(ParentID, False)
                    If MainModule.objMain.tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
                        Dim objtcChild As XtraTabControl = CType(MainModule.objMain.tcmain.SelectedTabPage.Controls.Item(MainModule.objMain.tcChild.Name), XtraTabControl)

                        objfrmImportDocument.setSection = objtcChild.SelectedTabPage.Tag.ToString.Trim


                    Else
                        objfrmImportDocument.setSection = ""
                    End If
                    ' Delete-after-import is forced on and hidden together with Add, Remove and
                    ' the path button, so the dialog always imports exactly the one temp file.
                    objfrmImportDocument.chkImportDelete.Checked = True
                    objfrmImportDocument.chkImportDelete.Visible = False
                    objfrmImportDocument.btnRemove.Visible = False
                    objfrmImportDocument.btnAdd.Visible = False
                    objfrmImportDocument.ShowInTaskbar = False
                    Dim arrImpFiles As New ArrayList
                    arrImpFiles.Add(strFullPath)
                    objfrmImportDocument.GET_PROFILE_SECTION()
                    objfrmImportDocument.AddFileFolder(arrImpFiles, Nothing)
                    objfrmImportDocument.arrImpFilesFolders.Add(strFullPath)
                    objfrmImportDocument.AddProfPro(False)
                    objfrmImportDocument.cmdPath.Enabled = False

                End If

                objfrmImportDocument.ShowDialog()

                ' A non-empty strfileIdPath(1) wins. The name is then the file part of the second
                ' ">"-separated segment returned by GetPath. Otherwise the dialog's last imported
                ' ID and name are used.
                If objfrmImportDocument.strfileIdPath(1) <> "" Then
                    FileID = objfrmImportDocument.strfileIdPath(1)
                    strReturnPath = MainModule.GetPath(IO.Path.GetFileName(FileID), "N").Split(">")
                    FileName = IO.Path.GetFileName(strReturnPath(1))
                Else
                    FileID = objfrmImportDocument.LastImportFileID
                    FileName = objfrmImportDocument.LastImportFileName
                End If
                objfrmImportDocument.Dispose()
                ' An empty FileID means nothing was imported. The rest is skipped and the temp
                ' file stays on disk.
                If FileID <> "" Then
                    ' The title keeps the text before the first "-". For example, "PDF Editor"
                    ' becomes "PDF Editor - Report.pdf".
                    Me.Text = Me.Text.Trim.Split("-")(0) & " - " & FileName

                    If Not blnclosing Then


                        ' The checkout folder is built from the CheckOutPath setting joined to the
                        ' folder part of the first GetPath segment, then reduced with
                        ' GetDirectoryName. The copy overwrites any existing file there.
                        If strmode = "OpenDoc" Then
                            'SaveAs only works for opendoc in editor


                            Dim strCopySFullPath As String()
                            strCopySFullPath = MainModule.GetPath(FileID, "N").Split(">")
                            strfladrs = IO.Path.GetDirectoryName(MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckOutPath, Nothing).ToString & DVCommon.ModMain.GetSubstringFileFolderPath(strCopySFullPath(0)))

                            If Not System.IO.Directory.Exists(strfladrs) Then
                                System.IO.Directory.CreateDirectory(strfladrs)
                            End If
                            System.IO.File.Copy(strFullPath, strfladrs & "\" & FileName, True)
                        Else
                            ' In the other modes the temp folder is reused. When the imported name
                            ' equals the temp name, the temp file already is the filed file, so
                            ' nothing is copied.
                            If FileName.ToUpper <> IO.Path.GetFileName(strFullPath).ToUpper Then
                                System.IO.File.Copy(strFullPath, strfladrs & "\" & FileName, True)
                            End If
                        End If
                    End If

                    If Not blnclosing Then
                        ' The record and every record whose LINKTO equals this FileID are flagged
                        ' checked out by the current user, with single quotes doubled in both
                        ' values.
                        MainModule.objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=1, " & _
                                                    " CHECKOUTBY ='" & MainModule.strUserId.Trim.Replace("'", "''") & "' WHERE FILEID ='" & FileID.Replace("'", "''") & "' OR LINKTO ='" & FileID.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        MainModule.AddCheckOutXML(FileID, strfladrs & "\" & FileName)

                    End If
                    ' The tree is refreshed even when closing, so the new record shows
                    ' immediately.
                    MainModule.objMain.RefreshTree(MainModule.objMain.trvExplorer.FocusedNode)

                    ' From here strfladrs holds the full file path rather than a folder, and mode
                    ' "EDIT" routes the next call to Checkin.
                    If Not blnclosing Then
                        strfladrs = strfladrs & "\" & FileName
                        strmode = "EDIT"
                    End If
                    ' The first ">"-separated segment of GetPath is kept as the parent path of the
                    ' filed record.
                    strReturnPath = MainModule.GetPath(FileID, "N").Split(">")
                    strFullParentIDPath = strReturnPath(0)
                    ' Different names mean the temp file is a separate file. The document is
                    ' closed first so the file can be deleted, then it is reopened from the filed
                    ' copy. Thread.SpinWait counts loop iterations, not milliseconds.
                    If FileName.ToUpper <> IO.Path.GetFileName(strFullPath).ToUpper Then
                        'Do not delete from temp if new and existing are same

                        If pdfctrl.Doc IsNot Nothing And blnfromEventSaveDest = False Then
                            pdfctrl.Doc.Close()
                            Thread.SpinWait(2000)
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        System.IO.File.SetAttributes(strFullPath, System.IO.FileAttributes.Normal)
                        System.IO.File.Delete(strFullPath)
                        If Not blnclosing Then
                            pdfctrl.OpenDocFromPath(strfladrs)
                        End If
                    Else
                        ' Same name: outside OpenDoc, strfladrs now equals the temp path, so the
                        ' editor reopens that very file. The temp file is removed only when
                        ' closing.
                        If pdfctrl.Doc IsNot Nothing And blnfromEventSaveDest = False Then
                            pdfctrl.Doc.Close()
                            Thread.SpinWait(2000)
                        End If
                        If Not blnclosing Then
                            pdfctrl.OpenDocFromPath(strfladrs)
                        End If

                        If blnclosing Then
                            System.Windows.Forms.Application.DoEvents()
                            'delete from temp when closing the Form
                            System.IO.File.SetAttributes(strFullPath, System.IO.FileAttributes.Normal)
                            System.IO.File.Delete(strFullPath)
                        End If

                    End If
                    If Not blnclosing Then

                        ' With more than one main frame, the import command is looked up in the
                        ' top pane of the last frame, index MainFrmCntforEditor - 1. Otherwise it
                        ' is looked up through the global command manager.
                        If MainFrmCntforEditor > 1 Then
                            Dim editCmd As IUIX_Cmd
                            editCmd = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(PDFXEdit.UIX_CmdPaneSides.UIX_CmdPaneSide_Top)(1)(0).FindFirstItemByCmdName("cmd.SubMenuImport")
                            If editCmd IsNot Nothing Then
                                editCmd.Offline = False
                                editCmd.Hidden = False
                            End If
                        Else
                            Dim editCmd As IUIX_Cmd
                            editCmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuImport")
                            If editCmd IsNot Nothing Then
                                editCmd.Offline = False
                                editCmd.Hidden = False
                            End If
                        End If
                        ' The import command itself stays enabled, but its item is removed from
                        ' the "cmdbar.file" bar of the last frame.
                        Dim editCmdBar As IUIX_CmdItem
                        editCmdBar = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdBar("cmdbar.file").FindFirstItemByCmdName("cmd.SubMenuImport")
                        If editCmdBar IsNot Nothing Then

                            editCmdBar.Delete()
                        End If


                        ' Unlike the import lookups, these Find results are used without a Nothing
                        ' check. A missing command throws into the Catch and leaves the later
                        ' commands unchanged.
                        Dim cmd As IUIX_Cmd
                        cmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuCheckin")
                        cmd.Offline = False
                        cmd.Hidden = False
                        Dim undocheckinoutCmd As IUIX_Cmd
                        undocheckinoutCmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuUndoCheckout")
                        undocheckinoutCmd.Offline = False
                        undocheckinoutCmd.Hidden = False

                        ' Creating a new document and scanning a new one are hidden and taken
                        ' offline once the editor holds a filed document.
                        Dim NewCmd As IUIX_Cmd
                        NewCmd = uiInst.CmdManager.Cmds.Find("cmd.newDoc")
                        NewCmd.Hidden = True
                        NewCmd.Offline = True

                        Dim newScannerDocumentCmd As IUIX_Cmd
                        newScannerDocumentCmd = uiInst.CmdManager.Cmds.Find("cmd.newDocScanner")
                        newScannerDocumentCmd.Hidden = True
                        newScannerDocumentCmd.Offline = True

                        ' Only the save-copy command is looked up through the top pane and
                        ' guarded. The export, OCR and document-info commands that follow go
                        ' through the command manager.
                        Dim SaveCopyToMelranexcmdBarItem As PDFXEdit.IUIX_CmdItem
                        SaveCopyToMelranexcmdBarItem = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdPane(PDFXEdit.UIX_CmdPaneSides.UIX_CmdPaneSide_Top)(1)(0).FindFirstItemByCmdName("cmd.SaveCopyToMelranexEditor")
                        If SaveCopyToMelranexcmdBarItem IsNot Nothing Then
                            SaveCopyToMelranexcmdBarItem.Cmd.Hidden = False
                            SaveCopyToMelranexcmdBarItem.Cmd.Offline = False
                        End If
                        Dim savecmd As IUIX_Cmd
                        savecmd = uiInst.CmdManager.Cmds.Find("cmd.SavePDFasDoc")
                        savecmd.Offline = False
                        savecmd.Hidden = False

                        savecmd = uiInst.CmdManager.Cmds.Find("cmd.SavePDFasXlsx")
                        savecmd.Offline = False
                        savecmd.Hidden = False

                        savecmd = uiInst.CmdManager.Cmds.Find("cmd.SavePDFasPptx")
                        savecmd.Offline = False
                        savecmd.Hidden = False
                        savecmd = uiInst.CmdManager.Cmds.Find("cmd.OCRDocument")
                        savecmd.Offline = False
                        savecmd.Hidden = False

                        Dim ExportDocInfoCmd As IUIX_Cmd
                        ExportDocInfoCmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuDocProf")
                        ExportDocInfoCmd.Offline = False
                        ExportDocInfoCmd.Hidden = False

                        Dim SetAsDefDocInfoCmd As IUIX_Cmd
                        SetAsDefDocInfoCmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuDocNote")
                        SetAsDefDocInfoCmd.Offline = False
                        SetAsDefDocInfoCmd.Hidden = False

                        Dim ViewSetAsDefDocInfoCmd As IUIX_Cmd
                        ViewSetAsDefDocInfoCmd = uiInst.CmdManager.Cmds.Find("cmd.SubMenuDocDesc")
                        ViewSetAsDefDocInfoCmd.Offline = False
                        ViewSetAsDefDocInfoCmd.Hidden = False


                        Dim cmdSaveAsToDV As IUIX_Cmd

                        cmdSaveAsToDV = uiInst.CmdManager.Cmds.Find("cmd.SaveAsNewToDv")
                        cmdSaveAsToDV.Offline = False
                        cmdSaveAsToDV.Hidden = False

                        ' The plain save item is deleted from the file bar of the last frame,
                        ' which leaves the check-in and save-as commands enabled above.
                        Dim SaveCmdBar As IUIX_CmdItem
                        SaveCmdBar = pdfctrl.Inst.MainFrm(MainFrmCntforEditor - 1).View.CmdBar("cmdbar.file").FindFirstItemByCmdName("cmd.save")
                        If SaveCmdBar IsNot Nothing Then
                            SaveCmdBar.Delete()
                        End If
                    End If

                End If
            Else
                Checkin(False)
            End If
        Catch ex As Exception
            ' Every failure is logged. A message box appears only when show_error is True.
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If

        Finally
            ' Resetting here ensures a raised exception cannot leave blnfromEventSaveDest set for
            ' the next save.
            blnfromEventSaveDest = False

        End Try
    End Sub
    ''' <summary>
    ''' Saves the current document to _FileMemorystream, writes it under DefDwnldPath plus
    ''' "Melranex" and offers it to the drop-folder import. The setting is joined with no separator,
    ''' so "C:\Downloads\" gives "C:\Downloads\Melranex".
    ''' </summary>
    Public Sub SaveAs_SaveToMelranex()
        Try
            ' The wrapper exposes _FileMemorystream as a stream PDF-XChange can save into and
            ' later reopen from.
            Dim objstreamWrapper As New IStreamWrapper(_FileMemorystream)
            pdfctrl.Doc.Save(objstreamWrapper)
            Dim strDefDownldpath As String
            Dim strNewfullPath As String
            Dim arrImpFiles As ArrayList
            Dim dlgFolder As frmAddFileFolder
            strDefDownldpath = MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DefDwnldPath, Nothing) & "Melranex"

            ' The file part of strfladrs is used. This is meaningful once strfladrs holds a full
            ' file path, as it does after savenewdoc in mode "EDIT".
            strNewfullPath = Path.Combine(strDefDownldpath, IO.Path.GetFileName(strfladrs))

            If Not IO.Directory.Exists(strDefDownldpath) Then
                IO.Directory.CreateDirectory(strDefDownldpath)
            End If

            ' Save leaves the stream positioned at its end, so it is rewound before copying. A
            ' non-seekable stream is copied from wherever it is.
            _FileMemorystream.Position = If(_FileMemorystream.CanSeek, 0L, _FileMemorystream.Position)
            ' FileMode.Create overwrites a file of the same name left from an earlier save.
            Using fileStream As FileStream = New FileStream(strNewfullPath, FileMode.Create, FileAccess.Write)
                _FileMemorystream.CopyTo(fileStream)
            End Using

            arrImpFiles = New ArrayList
            arrImpFiles.Add(strNewfullPath)

            dlgFolder = New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
            dlgFolder.AddFileFolder(arrImpFiles, Nothing)
            dlgFolder.ShowDialog()

            dlgFolder.Dispose()

            ' The editor reloads from the same wrapper. The import result is not read, so
            ' strfladrs and strmode stay unchanged.
            pdfctrl.OpenDocFrom(objstreamWrapper)


        Catch ex As Exception
            ' Errors are only logged. The user sees no message.
            DVCommon.ModMain.WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Like SaveAs_SaveToMelranex, but the temp file goes in a subfolder named after the current
    ''' file's folder. C:\CO\F12\a.pdf gives &lt;DefDwnldPath&gt;Melranex\F12\a.pdf. A filed copy is
    ''' then placed in the checkout folder and marked checked out.
    ''' </summary>
    Public Sub SaveAsNew_To_Melranex()
        Try

            Dim objstreamWrapper As New IStreamWrapper(_FileMemorystream)
            pdfctrl.Doc.Save(objstreamWrapper)
            Dim strDefDownldpath As String
            Dim strNewfullPath As String
            Dim arrImpFiles As ArrayList
            Dim dlgFolder As frmAddFileFolder
            Dim FileID, FileName As String
            ' This is the name of the folder holding the current file, for example F12 for
            ' C:\CO\F12\a.pdf.
            Dim lastPathComponent As String = System.IO.Directory.GetParent(strfladrs).Name
            strDefDownldpath = MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DefDwnldPath, Nothing) & "Melranex\" & lastPathComponent

            strNewfullPath = Path.Combine(strDefDownldpath, IO.Path.GetFileName(strfladrs))

            If Not IO.Directory.Exists(strDefDownldpath) Then
                IO.Directory.CreateDirectory(strDefDownldpath)

            End If

            _FileMemorystream.Position = If(_FileMemorystream.CanSeek, 0L, _FileMemorystream.Position)
            Using fileStream As FileStream = New FileStream(strNewfullPath, FileMode.Create, FileAccess.Write)
                _FileMemorystream.CopyTo(fileStream)
            End Using

            arrImpFiles = New ArrayList
            arrImpFiles.Add(strNewfullPath)

            dlgFolder = New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
            dlgFolder.AddFileFolder(arrImpFiles, Nothing)
            dlgFolder.ShowDialog()

            ' The ID and name come only from the dialog's last import. An empty ID sends control
            ' to the reload branch below.
            FileID = dlgFolder.LastImportFileID
            FileName = dlgFolder.LastImportFileName

            dlgFolder.Dispose()
            If FileID <> "" Then

                ' The CheckOutPath setting and the record's FOLDERID are joined with no separator,
                ' so the setting must end with a backslash for a nested folder.
                strfladrs = MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckOutPath, Nothing) & MainModule.objDB.cmdExecuteScalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID ='" & FileID.Replace("'", "''") & "'", False)
                ' The copy runs when either test differs. The first test compares the temp file's
                ' full directory with the last name in strfladrs, so a rooted temp path such as
                ' D:\DL\MelranexF12 against F12 makes it hold.
                If System.IO.Path.GetDirectoryName(strNewfullPath) <> System.IO.Path.GetFileName(strfladrs) Or FileName.ToUpper <> IO.Path.GetFileName(strNewfullPath).ToUpper Then
                    If Not System.IO.Directory.Exists(strfladrs) Then
                        System.IO.Directory.CreateDirectory(strfladrs)
                    End If
                    System.IO.File.Copy(strNewfullPath, strfladrs & "\" & FileName, True)
                End If
                ' This is the same checkout update as in savenewdoc, covering the record and its
                ' LINKTO records.
                MainModule.objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG=1, " & _
                                                    " CHECKOUTBY ='" & MainModule.strUserId.Trim.Replace("'", "''") & "' WHERE FILEID ='" & FileID.Replace("'", "''") & "' OR LINKTO ='" & FileID.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                MainModule.objMain.RefreshTree(MainModule.objMain.trvExplorer.FocusedNode)

                ' When UndoCheckout(False) runs, strmode is already "EDIT" and strfladrs already
                ' names the filed copy.
                strmode = "EDIT"
                strfladrs = strfladrs & "\" & FileName
                UndoCheckout(False)
                ' The first ">"-separated segment of GetPath becomes the parent path, as in
                ' savenewdoc.
                Dim strReturnPath As String() = MainModule.GetPath(FileID, "N").Split(">")
                strFullParentIDPath = strReturnPath(0)
                ' When the names match, the temp file is kept and the editor is not reopened, so
                ' it still shows the document loaded before the save.
                If FileName.ToUpper <> IO.Path.GetFileName(strNewfullPath).ToUpper Then
                    'Do not delete from temp if new and existing are same
                    System.Windows.Forms.Application.DoEvents()
                    System.IO.File.SetAttributes(strNewfullPath, System.IO.FileAttributes.Normal)
                    System.IO.File.Delete(strNewfullPath)
                    pdfctrl.OpenDocFromPath(strfladrs)

                End If

            Else
                ' Nothing was imported, so the editor reloads the content it just saved into the
                ' stream.
                pdfctrl.OpenDocFrom(objstreamWrapper)
            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            ' After logging the exception text, the AUX extension's FormatHRESULT turns ex.HResult
            ' into readable text, which is logged as well.
            Dim auxInst As PDFXEdit.IAUX_Inst
            auxInst = pdfctrl.Inst.GetExtension("AUX")
            DVCommon.ModMain.WriteLog("auxInst created")
            Dim strMessage As String
            strMessage = auxInst.FormatHRESULT(ex.HResult)
            DVCommon.ModMain.WriteLog("aux msg:" & strMessage)
        End Try
    End Sub
End Class
