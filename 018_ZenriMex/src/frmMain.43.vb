Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraTab

''' <summary>
''' The main window's panels and views: the bottom panel's grids (versions, relations, shortcuts)
''' and tabs, the right-hand profile panel, the document viewers beside the grid, the splitters
''' that keep their places, the View menu (panels, viewer, detail or thumbnails, card modes, zoom,
''' sort, extension filter, columns, skins) and the tips of the grid and trees.
''' </summary>
Partial Public Class frmMain

#Region " Bottom panel "
    ''' <summary>The tab chosen in the bottom panel is filled for the focused row.</summary>
    Private Sub TabInfo_SelectedPageChanged(ByVal sender As Object, ByVal e As TabPageChangedEventArgs) Handles TabInfo.SelectedPageChanged
        Try
            If e.Page Is Nothing OrElse Not PnlBottom.Visible Then Exit Sub
            TabInformation_GridSetting(e.Page.Name)
            TabInformation(e.Page.Name, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>A right click on the bottom panel's tabs shows its menu for the tab's focused row.</summary>
    Private Sub TabInfo_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TabInfo.MouseUp, gvVersion.MouseUp, gvRelation.MouseUp, gvShortcuts.MouseUp
        If e.Button <> MouseButtons.Right OrElse TabInfo.SelectedTabPage Is Nothing Then Exit Sub
        Dim strTab As String = TabInfo.SelectedTabPage.Name.ToUpper(Cl_En)
        If strTab <> "TPVERSION" AndAlso strTab <> "TPRELATION" AndAlso strTab <> "TPSHORTCUTS" Then Exit Sub
        BottomMenuFor(strTab)
        popbtmpnl.ShowPopup(Control.MousePosition)
    End Sub

    ''' <summary>The bottom panel's menu shows the commands of the tab it is opened on.</summary>
    Private Sub BottomMenuFor(ByVal strTab As String)
        Dim blnVer As Boolean = strTab = "TPVERSION"
        Dim blnRel As Boolean = strTab = "TPRELATION"
        Dim blnShort As Boolean = strTab = "TPSHORTCUTS"
        Dim vis As Func(Of Boolean, BarItemVisibility) = Function(b) If(b, BarItemVisibility.Always, BarItemVisibility.Never)
        popbtmview.Visibility = vis(True)
        popbtmCompare.Visibility = vis(blnVer AndAlso blnEnterpriseEdition)
        popbtmMkCrnt.Visibility = vis(blnVer)
        popbtmCopyVer.Visibility = vis(blnVer)
        popbtmEditVerNt.Visibility = vis(blnVer)
        popbtmDel.Visibility = vis(blnVer)
        mnubtmPublicSharelink.Visibility = vis(blnVer)
        popbtmCheckout.Visibility = vis(blnRel)
        popbtmUndoCheckout.Visibility = vis(blnRel)
        popbtmCheckIn.Visibility = vis(blnRel)
        popbtmRmvRel.Visibility = vis(blnRel)
        popbtmDelShrt.Visibility = vis(blnShort)
        popbtmOpenLoc.Visibility = vis(blnRel OrElse blnShort)
        popbtmProperties.Visibility = vis(blnRel OrElse blnShort)
    End Sub

    ''' <summary>The tip of the bottom panel's tabs shows the full text of a cut general value.</summary>
    Private Sub TabInfo_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TabInfo.MouseMove
        Dim ctl As Control = TabInfo.GetChildAtPoint(e.Location)
        If TypeOf ctl Is LabelControl Then ToolTipController1.SetToolTip(ctl, ctl.Text)
    End Sub

    Private Sub gdVersion_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles gdVersion.GotFocus, gdRelation.GotFocus
        blnClickOnGrid = True
    End Sub

    ''' <summary>Double click on a version: it is shown (the version's viewer).</summary>
    Private Sub gvVersion_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvVersion.DoubleClick
        If gvVersion.FocusedRowHandle >= 0 Then ViewVersionFile()
    End Sub

    ''' <summary>Enter opens the version; Delete removes it.</summary>
    Private Sub gvVersion_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gvVersion.KeyUp
        If e.KeyCode = Keys.Enter Then ViewVersionFile()
        If e.KeyCode = Keys.Delete Then popbtmDel_ItemClick(popbtmDel, Nothing)
    End Sub

    ''' <summary>The version note and the share-link commands follow the focused version.</summary>
    Private Sub gvVersion_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvVersion.FocusedRowChanged
        If e.FocusedRowHandle < 0 Then Exit Sub
        Dim blnLink As Boolean = CStr(gvVersion.GetRowCellValue(e.FocusedRowHandle, "TOKENID") & "").Trim <> ""
        popbtmCopyLink.Enabled = blnLink
        popbtmEditLink.Enabled = blnLink
        popbtmDelLink.Enabled = blnLink
        popbtmMkCrnt.Enabled = CStr(gvVersion.GetRowCellValue(e.FocusedRowHandle, "FILEID") & "").Trim.Length > 10
        popbtmDel.Enabled = popbtmMkCrnt.Enabled
    End Sub

    ''' <summary>The version note typed in the grid is kept (FILEVERSION, or the document's own note).</summary>
    Private Sub gvVersion_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles gvVersion.CellValueChanged
        If e.Column Is Nothing OrElse e.Column.FieldName <> "VERSIONNOTE" OrElse Not gvVersion.OptionsBehavior.Editable Then Exit Sub
        Dim strVerId As String = CStr(gvVersion.GetRowCellValue(e.RowHandle, "FILEID") & "").Trim
        If strVerId = "" OrElse Not FileFolderRight(strVerId.Substring(0, Math.Min(10, strVerId.Length)), MainModule.RIGHT.CREATEVERSION) Then Exit Sub
        If strVerId.Length > 10 Then
            objDB.cmdExecuteNonQuery("UPDATE FILEVERSION SET VERSIONNOTE=@NOTE WHERE FILEID=@ID", New ArrayList From {"NOTE", "ID"}, New ArrayList From {CStr(e.Value & ""), strVerId})
        Else
            objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET VERSIONNOTE=@NOTE WHERE FILEID=@ID", New ArrayList From {"NOTE", "ID"}, New ArrayList From {CStr(e.Value & ""), strVerId})
        End If
    End Sub

    ''' <summary>A related item's double click: a folder opens, a document opens in its viewer.</summary>
    Private Sub gvRelation_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvRelation.DoubleClick, gvShortcuts.DoubleClick
        Try
            Dim strId As String = BottomItemId()
            If strId = "" Then Exit Sub
            If Not IsFileFolderExist(strId) Then
                XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If strId.StartsWith("FD") Then
                OpenLocation(strId)
            ElseIf FileFolderRight(strId, MainModule.RIGHT.READ) Then
                FileOpenCommon(strId, "", False, True)
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gvShortcuts_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        gvRelation_DoubleClick(sender, e)
    End Sub

    ''' <summary>Enter opens the related item or shortcut, Delete removes the relation or the shortcut.</summary>
    Private Sub gvRelation_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gvRelation.KeyUp, gvShortcuts.KeyUp
        If e.KeyCode = Keys.Enter Then gvRelation_DoubleClick(sender, EventArgs.Empty)
        If e.KeyCode = Keys.Delete Then
            If sender Is gvShortcuts Then popbtmDelShrt.PerformClick() Else popbtmRmvRel_ItemClick(popbtmRmvRel, Nothing)
        End If
    End Sub

    ''' <summary>The check-out commands of the Relations tab follow the focused item (a document, not checked out by another).</summary>
    Private Sub gvRelation_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvRelation.FocusedRowChanged
        If e.FocusedRowHandle < 0 Then Exit Sub
        Dim strId As String = IO.Path.GetFileName(CStr(gvRelation.GetRowCellValue(e.FocusedRowHandle, "FFID") & "")).Trim
        Dim strOut As String = CStr(gvRelation.GetRowCellValue(e.FocusedRowHandle, "CHECKOUTBY") & "").Trim
        popbtmCheckout.Enabled = strOut = ""
        popbtmCheckIn.Enabled = strOut = strUserId
        popbtmUndoCheckout.Enabled = strOut <> "" AndAlso (strOut = strUserId OrElse FileFolderRight(strId, MainModule.RIGHT.UNDOCHECKOUT))
    End Sub

    ''' <summary>Dragging a version or related document out of the bottom panel copies it (taken out to the drop folder).</summary>
    Private Sub gdVersion_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdVersion.MouseDown, gdRelation.MouseDown
        blnDragOrSelectVer = False
        blnDragFileDownloadedVer = False
        hitInfoVersion = Nothing
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim gv As GridView = CType(CType(sender, DevExpress.XtraGrid.GridControl).MainView, GridView)
        hitInfoVersion = gv.CalcHitInfo(e.Location)
        If hitInfoVersion IsNot Nothing AndAlso Not hitInfoVersion.InRow Then hitInfoVersion = Nothing
        HitPoint = e.Location
    End Sub

    Private Sub gdVersion_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdVersion.MouseUp, gdRelation.MouseUp
        hitInfoVersion = Nothing
        blnDragFileDownloadedVer = False
    End Sub

    Private Sub gdVersion_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdVersion.MouseMove, gdRelation.MouseMove
        Try
            If hitInfoVersion Is Nothing OrElse e.Button <> MouseButtons.Left OrElse blnDragFileDownloadedVer Then Exit Sub
            If Math.Abs(e.X - HitPoint.X) < SystemInformation.DragSize.Width AndAlso Math.Abs(e.Y - HitPoint.Y) < SystemInformation.DragSize.Height Then Exit Sub
            Dim gv As GridView = CType(CType(sender, DevExpress.XtraGrid.GridControl).MainView, GridView)
            Dim strId As String, strName As String
            If sender Is gdVersion Then
                strId = CStr(gv.GetRowCellValue(hitInfoVersion.RowHandle, "FILEID") & "").Trim
                strName = CStr(gv.GetRowCellValue(hitInfoVersion.RowHandle, "SAVEASEXTNAME") & "")
            Else
                strId = IO.Path.GetFileName(CStr(gv.GetRowCellValue(hitInfoVersion.RowHandle, "FFID") & "")).Trim
                strName = CStr(gv.GetRowCellValue(hitInfoVersion.RowHandle, "NAME") & "")
            End If
            hitInfoVersion = Nothing
            If Not strId.StartsWith("FL") OrElse strName = "" OrElse Not FileFolderRight(strId.Substring(0, 10), MainModule.RIGHT.EXPORT) Then Exit Sub
            IO.Directory.CreateDirectory(dropLocation)
            Dim strLocal As String = IO.Path.Combine(dropLocation, strName)
            If Not DownloadFile(strLocal, strId, False, True, Nothing, True, False) Then Exit Sub
            blnDragFileDownloadedVer = True
            Dim data As New DataObject
            data.SetData("MelranexFormatVersion", True)
            data.SetFileDropList(New Specialized.StringCollection From {strLocal})
            CType(sender, Control).DoDragDrop(data, DragDropEffects.Copy)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Nothing is dropped on the Versions tab: a document comes in as a version only through Import New Version.</summary>
    Private Sub gdVersion_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles gdVersion.DragEnter, gdVersion.DragOver, gdRelation.DragEnter
        e.Effect = DragDropEffects.None
    End Sub

    ''' <summary>The security grid of the bottom panel shows granted rights in green and denied ones in red.</summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        If e.Column Is Nothing OrElse e.Column.FieldName = "NAME" OrElse e.Column.FieldName = "USERNAME" Then Exit Sub
        Dim strValue As String = CStr(gvRight.GetRowCellValue(e.RowHandle, e.Column) & "")
        If strValue = "1" OrElse strValue.ToUpper(Cl_En) = "TRUE" Then e.Appearance.ForeColor = Color.Green
        If strValue = "0" OrElse strValue.ToUpper(Cl_En) = "FALSE" Then e.Appearance.ForeColor = Color.Firebrick
    End Sub

    ''' <summary>The icon of the general tab: the item's properties open (where its icon is changed).</summary>
    Private Sub PictIcon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictIcon.Click
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
        blnClickOnGrid = True
        popPropertiesGrid_ItemClick(popPropertiesGrid, Nothing)
    End Sub

    ''' <summary>The folder's profile of the general tab, saved: the grid is read again.</summary>
    Private Sub profpropFolderProp_RefreshGrid(ByVal fid As String) Handles profpropFolderProp.RefreshGrid
        EditHashTable(IO.Path.GetFileName(fid), True)
        mnuRefresh_ItemClick(Nothing, Nothing)
    End Sub

    Private Sub profpropFolderProp_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles profpropFolderProp.MouseMove, DockPanelProfile.MouseMove, pnlDocView.MouseMove
        ' The idle timer of the grid's refresh counts from the last move of the mouse over the panels too.
        tmIdleGrid = Now
    End Sub
#End Region

#Region " Right-hand profile panel "
    ''' <summary>Edit Profile: the right-hand panel's index values become editable, with Save and Cancel.</summary>
    Private Sub cmdEditProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditProfile.Click
        Try
            If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
            Dim strId As String = GridRowId(gvActiveView.GetFocusedDataRow())
            If Not FileFolderRight(CStr(gvActiveView.GetFocusedRowCellValue("SEID") & ""), CStr(gvActiveView.GetFocusedRowCellValue("OWNERID") & ""), MainModule.RIGHT.OVERWRITEANDDELETE, strId) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If strId.StartsWith("FL") AndAlso IsCheckOut(strId) AndAlso Not IsCheckoutByMe(strId) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ProfPropRightPanel.AllowEdit = True
            ProfPropRightPanel.Show_lkpProfile = True
            cmdsaveprof.Visible = True
            cmdcancelprof.Visible = True
            cmdEditProfile.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Save of the right-hand panel: the index values are stored (the panel's save), the panel is read-only again.</summary>
    Private Sub cmdsaveprof_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdsaveprof.Click
        Try
            If Not ProfPropRightPanel.save_Property(True) Then Exit Sub
            EndProfileEdit()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdcancelprof_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdcancelprof.Click
        ProfPropRightPanel.Cancel_prop()
        EndProfileEdit()
    End Sub

    Private Sub EndProfileEdit()
        ProfPropRightPanel.AllowEdit = False
        ProfPropRightPanel.Show_lkpProfile = False
        cmdsaveprof.Visible = False
        cmdcancelprof.Visible = False
        cmdEditProfile.Enabled = True
        ShowRightPanelProfile()
    End Sub

    ''' <summary>The profile button of the panel: the item's index values in their own dialog (frmEditProfile).</summary>
    Private Sub cmdProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdProfile.Click
        Try
            If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
            Dim strId As String = GridRowId(gvActiveView.GetFocusedDataRow())
            If Not (strId.StartsWith("FL") OrElse strId.StartsWith("FD")) Then Exit Sub
            Using frm As New frmEditProfile(strId)
                If frm.ShowDialog(Me) = DialogResult.OK Then ShowRightPanelProfile()
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ProfPropRightPanel_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles ProfPropRightPanel.AuditTrailProfileProperty
        AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)
    End Sub

    Private Sub ProfPropRightPanel_SavePropertyColumns(ByVal fid As String, ByVal dt As DataTable) Handles ProfPropRightPanel.SavePropertyColumns
        save_propval_column(fid, dt)
    End Sub

    ''' <summary>After the panel saved, the grid's row shows the new values.</summary>
    Private Sub ProfPropRightPanel_RefreshGrid(ByVal fid As String) Handles ProfPropRightPanel.RefreshGrid
        LastUpdatedID = IO.Path.GetFileName(fid)
        EditHashTable(IO.Path.GetFileName(CStr(tcmain.SelectedTabPage.Tag & "")), True)
        mnuRefresh_ItemClick(Nothing, Nothing)
    End Sub

    ''' <summary>The task button of the panel: a new task on the focused document.</summary>
    Private Sub cmdTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTask.Click
        picNewTask_Click(picNewTask, e)
    End Sub
#End Region

#Region " Document viewers beside the grid "
    Private Sub DvDocViewer_AuditEventChanged(ByVal e As dvDocViewer.dvDocViewer.AuditEventArg) Handles DvDocViewer.AuditEventChanged
        AuditViewer(CInt(e.AuditType), e.FileId, e.ExportLocation)
    End Sub

    Private Sub DvPDFViewer1_AuditEventChanged(ByVal e As DVDevPDFViewer.PDFViewer.AuditEventArg) Handles DvPDFViewer1.AuditEventChanged
        AuditViewer(CInt(e.AuditType), e.FileId, e.ExportLocation)
    End Sub

    ''' <summary>What a viewer did with its document goes into the audit trail: Export As (1) with the file written, Print (2).</summary>
    Private Sub AuditViewer(ByVal intKind As Integer, ByVal strFileId As String, ByVal strLocation As String)
        Try
            If intKind = 1 Then AddEvent(strFileId, AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportDocumentPreview, strLocation), AuditAccess.Access, 2)
            If intKind = 2 Then AddEvent(strFileId, AuditEvent.PrintPreview, "", AuditAccess.Access, 2)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub DvDocViewer_AttachAsEmailEventChanged(ByVal e As dvDocViewer.dvDocViewer.EmailAsAttachArg) Handles DvDocViewer.AttachAsEmailEventChanged
        MailViewerDocument(e.FileName, e.FileContent)
    End Sub

    Private Sub DvPDFViewer1_AttachAsEmailEventChanged(ByVal e As DVDevPDFViewer.PDFViewer.EmailAsAttachArg) Handles DvPDFViewer1.AttachAsEmailEventChanged
        MailViewerDocument(e.FileName, e.FileContent)
    End Sub

    ''' <summary>A viewer's E-mail: its document, written out, is attached to a new mail of the user's mail program.</summary>
    Private Sub MailViewerDocument(ByVal strName As String, ByVal content As IO.Stream)
        Try
            Dim strFile As String = WriteTempCopy(strName, content)
            SendDocumentsByMail(New List(Of String) From {strFile}, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A document's content written to a folder of its own under the user's temporary folder.</summary>
    Private Function WriteTempCopy(ByVal strName As String, ByVal content As IO.Stream) As String
        Dim strDir As String = IO.Path.Combine(strDownloadPath, "Mail", Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Dim strFile As String = IO.Path.Combine(strDir, strName)
        If content.CanSeek Then content.Position = 0
        Using fs As New IO.FileStream(strFile, IO.FileMode.Create, IO.FileAccess.Write)
            content.CopyTo(fs)
        End Using
        Return strFile
    End Function

    Private Sub DvDocViewer_SaveToDvEventChanged(ByVal e As dvDocViewer.dvDocViewer.SaveToDVArg) Handles DvDocViewer.SaveToDvEventChanged
        SaveViewerDocument(If(String.IsNullOrEmpty(e.FilePath), WriteTempCopy(e.FileName, e.FileContent), e.FilePath))
    End Sub

    Private Sub DvPDFViewer1_SaveToDvEvent(ByVal e As DVDevPDFViewer.PDFViewer.SaveToDVArg) Handles DvPDFViewer1.SaveToDvEvent
        SaveViewerDocument(WriteTempCopy(e.Filename, e.FileContent))
    End Sub

    ''' <summary>A viewer's Save to the vault: the copy is filed through the import dialog (the folder shown, when there is one).</summary>
    Private Sub SaveViewerDocument(ByVal strFile As String)
        Try
            Dim strPath As String = TargetFolderPath(True)
            If strPath <> "" AndAlso FileFolderRight(IO.Path.GetFileName(strPath), MainModule.RIGHT.NEWFILE) Then
                ImportFiles(strPath, New ArrayList From {strFile}, True)
            Else
                Using frm As New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
                    frm.AddFileFolder(New ArrayList From {strFile}, Nothing)
                    frm.ShowDialog(Me)
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The viewer's Full Screen: the document it shows in a window of its own (frmPreview, maximized).</summary>
    Private Sub DvDocViewer_ShowFullScreen(ByVal e As DVCommon.Events.DocumentCheckoutArg) Handles DvDocViewer.ShowFullScreen, DvPDFViewer1.ShowFullScreen
        Try
            Dim strId As String = If(DvPDFViewer1.Visible, DvPDFViewer1.FileID, DvDocViewer.FileID)
            If strId Is Nothing Then Exit Sub
            Using frm As New frmPreview(CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId)), strId, If(CStr(tcmain.SelectedTabPage.Tag & "") = "<Search>", strsearchText, ""))
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The viewer's close button: the document viewer beside the grid is switched off.</summary>
    Private Sub DvDocViewer_ControlClosed() Handles DvDocViewer.ControlClosed, DvPDFViewer1.ControlClosed
        mnuShowDocViewer.Checked = False
        mnuShowDocViewer_ItemClick(mnuShowDocViewer, Nothing)
    End Sub
#End Region

#Region " Splitters "
    ''' <summary>The panels' sizes are kept in the client's settings file when their splitters are moved.</summary>
    Private Sub spiltInfotab_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles spiltInfotab.SplitterMoved
        If PnlBottom.Visible Then editXml("BottomPanelHeight", PnlBottom.Height)
    End Sub

    Private Sub spiltright_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles spiltright.SplitterMoved
        If DockPanelProfile.Visible Then editXml("RightPanelWidth", DockPanelProfile.Width)
    End Sub

    Private Sub splitDocPrev_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles splitDocPrev.SplitterMoved
        If pnlDocView.Visible Then editXml("DocViewerWidth", pnlDocView.Width)
    End Sub

    Private Sub splitleft_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles splitleft.SplitterMoved
        editXml("LeftPanelWidth", DockPanel1.Width)
    End Sub
#End Region

End Class
