' Exports and imports the open PDF, and manages the docked side panes of the viewer form.
' SaveAS_Local checks the read right and may build a versioned default name from a server setting
' and the container row. It then asks the PDF control for a target path, saves the document there
' and writes an export audit entry. SaveAs_SaveToMelranex saves the document into the shared
' memory stream, copies it to a folder under the user's current directory and passes that file to
' the add-file dialog. The profile, description and notes panes share the dcProfileProp dock
' panel; each show or close handler re-docks whichever panes remain and hides the panel when all
' three are hidden.
Imports PDFXEdit
Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports MelranexBL.MelranexUserSettings.UserSettings
Imports MelranexBL.MelranexUserSettings
Imports DVCommon.ModMain

Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm

    ' PDF viewer import and export functions are available in this section

    ' Save in docsvault as new

    Sub SaveAS_Local()
        ' Name object in the control's default file system, rebuilt from the dialog's choice so
        ' that Save writes to the chosen path.
        Dim fnIntoName As IAFS_Name
        Dim topname_with_ver As Boolean
        Dim namewithoutenc As String

        Try
            If FileFolderRight(SEID, OWNERID, MainModule.RIGHT.READ, System.IO.Path.GetFileName(strFileId), Nothing) Then
                ' The TAGVAL result is coerced to Boolean; only when it is true is the dialog
                ' pre-filled with a versioned file name.
                topname_with_ver = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='FILENAMEWITHVER'", False)
                Dim FileDialog As IPXV_SaveFileDlgRes
                If topname_with_ver Then
                    namewithoutenc = Path.GetFileName(strfladrs)
                    Dim vers As String = objDB.cmdExecuteScalar("SELECT VERSIONS FROM CONTAINER WHERE FILEID='" & Replace(strFileId, "'", "''") & "'", False)
                    ' Example: strfladrs ending in "report.pdf", strFileId ending in "123" and
                    ' VERSIONS "4" give "report-123-v4.pdf". An empty VERSIONS value gives "-v1"
                    ' instead.
                    namewithoutenc = Path.GetFileNameWithoutExtension(namewithoutenc) & "-" & Path.GetFileName(strFileId) & "-v" & IIf(vers = "", 1, vers) & Path.GetExtension(namewithoutenc)
                End If
                ' Any exception from the dialog, including one raised when the user cancels,
                ' leaves the method without saving or writing an audit entry.
                Try
                    If topname_with_ver Then
                        FileDialog = pdfctrl.Inst.ShowSaveFileDlg("PDF Documents (*.pdf)|*.pdf|All Files (*.*)|*.*", "", namewithoutenc, "", "", 0, True, False, 0)
                    Else
                        FileDialog = pdfctrl.Inst.ShowSaveFileDlg("PDF Documents (*.pdf)|*.pdf|All Files (*.*)|*.*", "", "", "", "", 0, True, False, 0)
                    End If

                Catch ex As Exception
                    FileDialog = Nothing
                    Exit Sub
                End Try
                ' The document is saved only when there is both a dialog result and an open
                ' document; otherwise nothing is written and nothing is audited.
                If Not FileDialog Is Nothing And Not pdfctrl.Doc Is Nothing Then
                    ' The chosen name is turned into a string by its own file system and parsed
                    ' again by the default file system, so Save receives a name from a single file
                    ' system.
                    fnIntoName = fsInst.DefaultFileSys.StringToName(FileDialog.Name.FileSys.NameToString(FileDialog.Name, 0, Nothing), 0, Nothing)
                    pdfctrl.Doc.Save(fnIntoName, 1, Nothing, Nothing, Nothing, Nothing, Nothing, 0)
                    ' Pending window messages are processed after the save and before the audit
                    ' entry is written.
                    Application.DoEvents()
                    ' The audit remark fills the export resource with the client-export text and
                    ' the full target path.
                    AddEvent(Path.GetFileName(strFileId), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromClient, FileDialog.Name.FileSys.NameToString(FileDialog.Name, 0, Nothing)), AuditAccess.Access, 2)
                Else
                    Exit Sub
                End If
            Else
                ' Without read right on the file, the user sees a warning and nothing is exported.
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the current document through the add-file dialog, as if it had been dropped into a
    ''' folder, by first writing it to a local file.
    ''' </summary>
    Sub SaveAs_SaveToMelranex()
        Try

            ' The wrapper lets the control's Save write into the form-level memorystreamPDFViewer
            ' rather than to a path.
            Dim streamWrapper As New IStreamWrapper(memorystreamPDFViewer)
            pdfctrl.Doc.Save(streamWrapper, 0, Nothing, Nothing, Nothing, Nothing, Nothing, 0)
            ' The folder name is appended straight onto the stored current directory, so that
            ' value needs a trailing separator for the folder to land inside it.
            Dim userfoldpath As String = objUserDefaults.GetTagCodeValue(UserProperty.FileCurrDirectory, Nothing) & "Docsvault"
            Dim exportpath As String = Path.Combine(userfoldpath, strflname)
            If Not IO.Directory.Exists(userfoldpath) Then
                IO.Directory.CreateDirectory(userfoldpath)
            End If
            ' The stream is rewound before copying because Save leaves its position at the end; a
            ' stream that cannot seek keeps its position.
            memorystreamPDFViewer.Position = If(memorystreamPDFViewer.CanSeek, 0, memorystreamPDFViewer.Position)
            ' FileMode.Create overwrites an earlier export with the same file name.
            Using fileStreamDocsvault As New FileStream(exportpath, FileMode.Create, FileAccess.Write)
                memorystreamPDFViewer.CopyTo(fileStreamDocsvault)
            End Using
            Dim lstExportFiles As New ArrayList
            lstExportFiles.Add(exportpath)
            ' ShowDialog blocks until the user finishes the import of the single queued path, and
            ' the dialog is disposed afterwards.
            Dim frmImport As New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
            frmImport.AddFileFolder(lstExportFiles, Nothing)
            frmImport.ShowDialog()
            frmImport.Dispose()
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

#Region "Show Hide Operations"
    ''' <summary>
    ''' After the profile pane is hidden, a lone remaining pane fills the panel, and description
    ''' plus notes dock as Fill over Bottom.
    ''' </summary>
    Private Sub cmdCloseProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseProfile.Click
        Try
            ProfileWindow.Visible = False
            If DocNotesWindow.Visible = True And grpDesc.Visible = False Then
                DocNotesWindow.Dock = DockStyle.Fill
            End If
            If DocNotesWindow.Visible = False And grpDesc.Visible = True Then
                grpDesc.Dock = DockStyle.Fill
            End If
            If DocNotesWindow.Visible = True And grpDesc.Visible = True Then
                DocNotesWindow.Dock = DockStyle.Bottom
                grpDesc.Dock = DockStyle.Fill
            End If
            ' ProfileWindow was just hidden, so the whole dock panel is hidden only when neither
            ' the notes nor the description is visible.
            If DocNotesWindow.Visible = False And ProfileWindow.Visible = False And grpDesc.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
            SplitterControl1.Visible = False
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works as a toggle: the first click unlocks the memo and turns the button into Save, and the
    ''' second click stores the text and locks the memo again.
    ''' </summary>
    Private Sub cmdEditDesc_Click(sender As Object, e As EventArgs) Handles cmdEditDesc.Click
        Try
            If MemoDesc.Properties.ReadOnly = True Then
                MemoDesc.Properties.ReadOnly = False
                cmdEditDesc.ToolTip = "Save"
                cmdEditDesc.Image = My.Resources.SAVE
            Else
                ' On save, the text is written to the container row, to the cached arrDesc entry
                ' at index ipic and to the matching main-grid row, so all three stay in step.
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEDESC= '" & Replace(MemoDesc.EditValue, "'", "''") & "' WHERE FILEID='" & Replace(strFileId, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                arrDesc(ipic) = MemoDesc.EditValue.ToString
                Dim rowIndex As Integer = objMain.gvActiveView.LocateByValue("ID", Path.GetFileName(strFileId))
                ' A negative handle means the file is not in the active grid view, so only the
                ' database and the cache are updated.
                If rowIndex >= 0 Then objMain.gvActiveView.SetRowCellValue(rowIndex, "DESCRIPTION", MemoDesc.EditValue.ToString)
                MemoDesc.Properties.ReadOnly = True
                cmdEditDesc.ToolTip = "Edit Description"
                cmdEditDesc.Image = My.Resources.editProfile
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the description hands Fill to the profile pane if it is shown, otherwise to the notes
    ''' pane, and hides the dock panel when neither is left.
    ''' </summary>
    Private Sub cmdCloseDesc_Click(sender As Object, e As EventArgs) Handles cmdCloseDesc.Click
        Try
            SplitterControl1.Visible = False
            grpDesc.Visible = False
            If ProfileWindow.Visible Then
                ProfileWindow.Dock = DockStyle.Fill
            ElseIf DocNotesWindow.Visible Then
                DocNotesWindow.Dock = DockStyle.Fill
            End If
            If DocNotesWindow.Visible = False And ProfileWindow.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the notes pane and its splitter, and gives Fill to the description when it is the only
    ''' pane left.
    ''' </summary>
    Private Sub DocNotesWindow_ControlClosed() Handles DocNotesWindow.ControlClosed
        Try
            SplitterControl2.Visible = False
            DocNotesWindow.Visible = False
            If DocNotesWindow.Visible = False And ProfileWindow.Visible = False And grpDesc.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf ProfileWindow.Visible = False And grpDesc.Visible = True Then
                grpDesc.Dock = DockStyle.Fill
                If ProfileWindow.Visible = True And grpDesc.Visible = True Then
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = False
                End If
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The profile pane leaves edit mode only when save_Property reports success; after a failed
    ''' save the Save and Cancel buttons stay visible.
    ''' </summary>
    Private Sub btnSaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        Try
            ' ====> Update fields in other tables.
            If ProfileProperties1.save_Property(False) Then
                ProfileProperties1.AllowEdit = False
                btnCancel.Visible = False
                btnSaveProfile.Visible = False
                ProfileProperties1.Show_lkpProfile = False

                If ProfileProperties1.dtProp.Rows.Count > 0 Then
                    ' Ampersands are doubled so that the caption shows them literally instead of
                    ' treating them as mnemonic markers.
                    ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0)("ProfileName"), "&", "&&")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel reverts the properties and always leaves edit mode, then refreshes the caption from
    ''' the first property row if there is one.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ProfileProperties1.Cancel_prop()
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If ProfileProperties1.dtProp.Rows.Count > 0 Then
                ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the profile pane: a visible pane is closed through the same path as its close
    ''' button, and a hidden one is shown and docked.
    ''' </summary>
    Public Sub ShowProfile()
        Try
            If ProfileWindow.Visible = True Then
                cmdCloseProfile_Click(cmdCloseProfile, Nothing)
            Else
                ' When all three panes were hidden, the dock panel itself was hidden too, so it is
                ' made visible before the pane is shown.
                If ProfileWindow.Visible = False And grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                End If

                ProfileWindow.Visible = True
                ' The layout rule here is shared with Shownotes and Showdesc. Profile docks Top,
                ' description Fill and notes Bottom, with SplitterControl1 under the profile and
                ' SplitterControl2 above the notes. A pane on its own fills the panel.
                If grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Fill
                    SplitterControl1.Visible = False
                    SplitterControl2.Visible = False


                ElseIf grpDesc.Visible = True And DocNotesWindow.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill

                ElseIf grpDesc.Visible = False And DocNotesWindow.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    DocNotesWindow.Dock = DockStyle.Fill

                ElseIf grpDesc.Visible = True And DocNotesWindow.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                    ' Sending the notes to the back puts them first in the docking order, so the
                    ' Bottom pane keeps its place and the Fill description takes what remains.
                    DocNotesWindow.SendToBack()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the notes pane. A visible pane goes through DocNotesWindow_ControlClosed, and a
    ''' hidden one is shown using the Top/Fill/Bottom layout.
    ''' </summary>
    Sub Shownotes()
        Try
            If DocNotesWindow.Visible = True Then
                DocNotesWindow_ControlClosed()
            Else
                If ProfileWindow.Visible = False And grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                End If
                DocNotesWindow.Visible = True
                If ProfileWindow.Visible = False And grpDesc.Visible = False Then
                    DocNotesWindow.Dock = DockStyle.Fill

                ElseIf ProfileWindow.Visible = True And grpDesc.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom

                ElseIf ProfileWindow.Visible = True And grpDesc.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    DocNotesWindow.Dock = DockStyle.Fill

                ElseIf ProfileWindow.Visible = False And grpDesc.Visible = True Then
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the description pane. A visible pane goes through cmdCloseDesc_Click, and a hidden
    ''' one is shown using the same Top/Fill/Bottom layout.
    ''' </summary>
    Sub Showdesc()
        Try
            If grpDesc.Visible = True Then
                cmdCloseDesc_Click(cmdCloseDesc, Nothing)
            Else
                If ProfileWindow.Visible = False And grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                End If
                grpDesc.Visible = True
                If ProfileWindow.Visible = False And DocNotesWindow.Visible = False Then
                    grpDesc.Dock = DockStyle.Fill
                ElseIf ProfileWindow.Visible = True And DocNotesWindow.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                ElseIf ProfileWindow.Visible = False And DocNotesWindow.Visible = True Then
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                ElseIf ProfileWindow.Visible = True And DocNotesWindow.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the page-thumbnail pane of the active document view, and does nothing when no
    ''' document is loaded.
    ''' </summary>
    Public Sub ShowThumb()
        Try
            If pdfctrl.HasDoc Then
                Dim ThumbsViewObj As IUIX_Obj
                ' The frame index is mainfrmCntViewer minus one, so that field must be at least 1
                ' whenever a document is open; otherwise the lookup throws and the error is only
                ' logged.
                ThumbsViewObj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.PageThumbsView.Obj
                Dim xItem As PDFXEdit.IUIX_LayoutItem
                xItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(ThumbsViewObj)
                ' The pane is hidden when it is visible and shown when it is hidden, so repeated
                ' calls alternate.
                If xItem.Hidden = False Then
                    xItem.Hide(False)
                Else
                    xItem.Show()
                End If
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shows or hides the signatures pane of the active document view in the same way as ShowThumb,
    ''' using the same frame index.
    ''' </summary>
    Public Sub ShowSign()
        Try
            If pdfctrl.HasDoc Then
                Dim SignViewObj As IUIX_Obj
                SignViewObj = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.DocViewsArea.ActiveDocView.Doc.ActiveView.SignaturesView.Obj
                Dim xItem As PDFXEdit.IUIX_LayoutItem
                xItem = pdfctrl.Inst.MainFrm(mainfrmCntViewer - 1).View.Panes.Layout.GetItem(SignViewObj)
                If xItem.Hidden = False Then
                    xItem.Hide(False)
                Else
                    xItem.Show()
                End If
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

#End Region


#Region "Edit Function"
    ''' <summary>
    ''' Events raised by the PDF control arrive here, but none of them is acted on.
    ''' </summary>
    Private Sub pdfctrl_OnEvent(sender As Object, e As AxPDFXEdit._IPXV_ControlEvents_OnEventEvent) Handles pdfctrl.OnEvent

    End Sub
    ''' <summary>
    ''' Editing is refused while a signature request is open, while the file is checked out, or when
    ''' its DOCUMENTTYPE is not "0". In each of these cases only a message is shown.
    ''' </summary>
    Public Sub EditDV()
        Try
            If IsSignRequest(strFileId) = True Then
                XtraMessageBox.Show(Message("A481"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            If IsCheckOut(strFileId) = True Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' The scalar is compared as the string "0", so any other stored value blocks editing.
            If objDB.cmdExecuteScalar("SELECT DOCUMENTTYPE FROM CONTAINER WHERE FILEID='" & Replace(strFileId, "'", "''") & "'", False) <> "0" Then
                XtraMessageBox.Show(Message("A433"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' The viewer and its control are closed and disposed before the edit call, so the
            ' viewer no longer holds the document. The arguments are plain form fields that can
            ' still be read after Dispose.
            Me.Close()
            Me.Dispose()
            pdfctrl.Dispose()
            clsFile.EditInMelranex(strFileId, strFileName, SEID, OWNERID, ParentID) ' Arrange version properly
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

#End Region

#Region "Show find"
    ''' <summary>
    ''' Looks up the find command by its string id and runs it through the control; when the id is
    ''' not found, nothing happens.
    ''' </summary>
    Public Sub showfind()
        Try
            Dim cmdID As PDFXEdit.IUIX_Cmd
            cmdID = uiInst.CmdManager.Cmds.Find("cmd.find")
            If Not cmdID Is Nothing Then
                pdfctrl.Inst.ExecUICmd2(cmdID.ID, Nothing)
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets blnflrm before RenameFile is called with the trimmed name from the file-name box. An
    ''' empty EditValue makes ToString throw, and that error is only logged.
    ''' </summary>
    Private Sub tbtnRename_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnRename.ItemClick
        Try
            blnflrm = True
            RenameFile(tbtnFilename.EditValue.ToString.Trim)
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

End Class
