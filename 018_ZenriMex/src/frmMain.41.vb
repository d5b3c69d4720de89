Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's commands on documents: open, view and open with; check-out, check-in, undo
''' check-out, request a check-in, edit in the client; import, scan and new documents; a new
''' version from a file.
''' </summary>
Partial Public Class frmMain

#Region " Open "
    ''' <summary>Open/View of the grid's menu: a folder row opens the folder, document rows open in their viewer or program.</summary>
    Private Sub popViewGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popViewGrid.ItemClick, tbtnsubPDFView.ItemClick
        Try
            blnClickOnGrid = True
            If CStr(gvActiveView.GetFocusedRowCellValue("TAG") & "") = "b" OrElse CStr(gvActiveView.GetFocusedRowCellValue("ID") & "").Trim = "DR" Then
                OpenLocation(gvActiveView.GetFocusedRowCellValue("PATH"))
            Else
                WaitCursor()
                clsFile.FileOpen(False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>Open of the General panel: the selected row opened as the grid menu's Open/View does.</summary>
    Private Sub cmdOpenFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenFile.Click
        popViewGrid_ItemClick(sender, Nothing)
    End Sub

    ''' <summary>Open With: the selected documents open with a program the user picks.</summary>
    Private Sub popOpenWithGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popOpenWithGrid.ItemClick
        Try
            blnClickOnGrid = True
            WaitCursor()
            clsFile.FileOpen(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>Open Location of a search result: its folder is chosen in the tree and the document in the grid.</summary>
    Private Sub popgridOpenFileLoc_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popgridOpenFileLoc.ItemClick
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
        OpenLocation(GridRowId(gvActiveView.GetFocusedDataRow()))
    End Sub

    ''' <summary>The first document of the focused workflow of the workflow list (DOCIDS).</summary>
    Private Function WFDocumentId() As String
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 OrElse gvActiveView.Columns("DOCIDS") Is Nothing Then Return ""
        Dim strIds As String = CStr(gvActiveView.GetFocusedRowCellValue("DOCIDS") & "")
        Return strIds.Split(","c)(0).Trim
    End Function

    Private Sub miOpenwith_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miOpenwith.ItemClick
        Dim strId As String = WFDocumentId()
        If strId.StartsWith("FL") Then FileOpenCommon(strId, "", True, True)
    End Sub

    Private Sub popWFOpenlocaion_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popWFOpenlocaion.ItemClick
        Dim strId As String = WFDocumentId()
        If strId <> "" Then OpenLocation(strId)
    End Sub

    ''' <summary>The document of a task's document list (lbDocuments): its value is the document's id.</summary>
    Private Function TaskDocumentId() As String
        If lbDocuments.SelectedItem Is Nothing Then Return ""
        Dim item As Object = lbDocuments.SelectedItem
        If TypeOf item Is DevExpress.XtraEditors.Controls.ImageListBoxItem Then item = CType(item, DevExpress.XtraEditors.Controls.ImageListBoxItem).Value
        Return IO.Path.GetFileName(CStr(item & "")).Trim
    End Function

    Private Sub miOpen_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miOpen.ItemClick, lbDocuments.DoubleClick
        Dim strId As String = TaskDocumentId()
        If strId.StartsWith("FL") Then FileOpenCommon(strId, "", False, True)
    End Sub

    ''' <summary>Previous version of the preview's document list: the document shown before the current one.</summary>
    Private Sub popPrev_File_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popPrev_File.ItemClick
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle <= 0 Then Exit Sub
        gvActiveView.ClearSelection()
        gvActiveView.FocusedRowHandle -= 1
        gvActiveView.SelectRow(gvActiveView.FocusedRowHandle)
        ShowDocumentViewer()
    End Sub
#End Region

#Region " Check-out, check-in "
    ''' <summary>
    ''' Check Out: the selected documents (or the tree's folder) are checked out to the user's
    ''' check-out folder, with the options the user's settings give or the check-out dialog asks.
    ''' </summary>
    Private Sub mnuCheckout_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuCheckout.ItemClick, popCheckOutGrid.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, Nothing, New BarItem() {popCheckOutGrid})
            Dim items As List(Of String()) = SelectedItems(blnTree)
            If items.Count = 0 Then Exit Sub
            Dim rows As New List(Of DataRow)
            If Not blnTree Then rows = SelectedGridRows()
            CheckOutItems(items, rows)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks items out through the check-out class of the program (CLSCHECKINCHECKOUT): the options
    ''' dialog (frmCheckOut) when the user's setting shows it, else the settings themselves; a
    ''' document someone else has out is named, not taken.
    ''' </summary>
    Private Function CheckOutItems(ByVal items As List(Of String()), ByVal rows As List(Of DataRow)) As Boolean
        Dim blnFolder As Boolean = items.Exists(Function(i) i(1).StartsWith("FD"))
        Dim objForm As New frmCheckOut
        objForm.blnFileCheckout = Not blnFolder
        If CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ShowCheckoutPopup, Nothing)) Then
            If blnFolder Then
                objForm.ChkSubFolders.Checked = CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckoutOpenSubFolder, Nothing))
                objForm.chkOpenFile.Enabled = False
            Else
                objForm.ChkSubFolders.Enabled = False
                objForm.rbtnOpen.SelectedIndex = If(CInt(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.OpenWhileCheckout, Nothing) & "0") = 0, 0, 1)
            End If
            objForm.ShowDialog(Me)
            If objForm.blnClose Then Return False
        Else
            objForm.blnOpenFile = Not blnFolder AndAlso CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckoutOpenFile, Nothing))
            objForm.blnSubFld = blnFolder AndAlso CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckoutOpenSubFolder, Nothing))
        End If
        Dim objCheck As New CLSCHECKINCHECKOUT(False, "", "")
        objCheck.SETCHECKOUTPARAMETER(objForm.blnOpenFile, objForm.blnSubFld, objForm.rbtnOpen.SelectedIndex = 1)
        Dim sbRefused As New System.Text.StringBuilder
        Dim blnAny As Boolean = False
        WaitCursor()
        Try
            For i As Integer = 0 To items.Count - 1
                Dim strId As String = items(i)(1)
                If IsCheckOut(strId) Then
                    If Not IsCheckoutByMe(strId) Then sbRefused.AppendLine(items(i)(2))
                    Continue For
                End If
                Dim dt As New DataTable
                For Each strCol As String In New String() {"ID", "NAME", "LINKTO", "PATH"}
                    dt.Columns.Add(strCol)
                Next
                Dim strLink As Object = DBNull.Value
                If i < rows.Count AndAlso rows(i).Table.Columns.Contains("LINKTO") Then strLink = rows(i)("LINKTO")
                Dim dr As DataRow = dt.Rows.Add(strId, items(i)(2), strLink, items(i)(0))
                blnGlbCheckRights = True
                If objCheck.CHECKOUT(dr) AndAlso blnGlbCheckRights Then
                    blnAny = True
                Else
                    sbRefused.AppendLine(items(i)(2))
                End If
            Next
        Finally
            DefaultCursorSB()
        End Try
        If sbRefused.Length > 0 Then XtraMessageBox.Show(Message("A137") & vbNewLine & sbRefused.ToString, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        If blnAny Then mnuRefresh_ItemClick(Nothing, Nothing)
        Return blnAny
    End Function

    ''' <summary>Check In: the check-in dialog (new version or overwrite, notes, keep checked out) for the selection.</summary>
    Private Sub mnuCheckin_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuCheckin.ItemClick, popCheckInGrid.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, Nothing, New BarItem() {popCheckInGrid})
            Dim arrRows As New ArrayList
            If blnTree Then
                If TreeNodeId(trvExplorer.FocusedNode) = "" OrElse Not IsCheckoutByMe(TreeNodeId(trvExplorer.FocusedNode)) Then Exit Sub
                arrRows.Add(-1)
            Else
                For Each intRow As Integer In gvActiveView.GetSelectedRows()
                    If IsCheckoutByMe(GridRowId(gvActiveView.GetDataRow(intRow))) Then arrRows.Add(intRow)
                Next
                If arrRows.Count = 0 Then
                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                gvActiveView.ClearSelection()
                For Each intRow As Integer In arrRows
                    gvActiveView.SelectRow(intRow)
                Next
            End If
            CheckInDialog("", arrRows)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The check-in dialog for one document by id (strId), or for the rows of the grid (arrRows); the grid is filled again after OK.</summary>
    Private Function CheckInDialog(ByVal strId As String, ByVal arrRows As ArrayList) As Boolean
        Using frm As New frmCheckin_new(strId, If(strId = "", frmCheckin_new.OpenMode.other, frmCheckin_new.OpenMode.Append))
            If strId <> "" Then frm.blnaddinCheckin = "1" Else frm.SetChecinParameter(False, arrRows)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return False
        End Using
        mnuRefresh_ItemClick(Nothing, Nothing)
        Return True
    End Function

    ''' <summary>Undo Check-Out: the selected documents (or the tree's folder) are checked in unchanged.</summary>
    Private Sub mnuUndoCheckout_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuUndoCheckout.ItemClick, popUndoCheckOutGrid.ItemClick
        Try
            CommandOnTree(e, Nothing, New BarItem() {popUndoCheckOutGrid})
            If XtraMessageBox.Show(Message("A313"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            If clsFile.UndoCheckOut() Then mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The workflow list's document: checked out, checked in, or its check-out undone.</summary>
    Private Sub miCheckOutWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckOutWF.ItemClick
        Dim strId As String = WFDocumentId()
        If Not strId.StartsWith("FL") Then Exit Sub
        Dim strPath As String = GetPath(strId, "N")
        If strPath = "False" Then Exit Sub
        CheckOutItems(New List(Of String()) From {New String() {strPath.Split(">"c)(0), strId, IO.Path.GetFileName(strPath.Split(">"c)(1))}}, New List(Of DataRow))
    End Sub

    Private Sub miCheckInWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckInWF.ItemClick
        Dim strId As String = WFDocumentId()
        If strId.StartsWith("FL") AndAlso IsCheckoutByMe(strId) Then CheckInDialog(strId, Nothing)
    End Sub

    Private Sub miUndoCheckOutWF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miUndoCheckOutWF.ItemClick
        UndoCheckOutById(WFDocumentId())
    End Sub

    ''' <summary>Undoes the check-out of one document by id (CLSCHECKINCHECKOUT.UNDOCHECKOUT).</summary>
    Private Sub UndoCheckOutById(ByVal strId As String)
        Try
            If Not strId.StartsWith("FL") OrElse Not IsCheckOut(strId) Then Exit Sub
            Dim strPath As String = GetPath(strId, "N")
            Dim dt As New DataTable
            For Each strCol As String In New String() {"ID", "NAME", "LINKTO", "PATH"}
                dt.Columns.Add(strCol)
            Next
            Dim dr As DataRow = dt.Rows.Add(strId, IO.Path.GetFileName(strPath.Split(">"c)(1)), DBNull.Value, strPath.Split(">"c)(0))
            If New CLSCHECKINCHECKOUT(False, "", "").UNDOCHECKOUT(dr) Then mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The task's document: checked in (the check-in dialog).</summary>
    Private Sub miCheckIn_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckIn.ItemClick
        Dim strId As String = TaskDocumentId()
        If strId.StartsWith("FL") AndAlso IsCheckoutByMe(strId) Then CheckInDialog(strId, Nothing)
    End Sub

    ''' <summary>
    ''' Request Check-In: the user who has the document out is asked, as a task, to check it in
    ''' (frmRequestCheckIn); for the grid's document, the task's document or the workflow's.
    ''' </summary>
    Private Sub popRequestCheckIn_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popRequestCheckIn.ItemClick, miRequestCheckIn.ItemClick
        Try
            Dim strId As String
            If e IsNot Nothing AndAlso e.Item Is miRequestCheckIn Then
                strId = TaskDocumentId()
            Else
                blnClickOnGrid = True
                strId = GridRowId(gvActiveView.GetFocusedDataRow())
            End If
            If Not strId.StartsWith("FL") OrElse Not IsCheckOut(strId) OrElse IsCheckoutByMe(strId) Then Exit Sub
            ' The dialog takes "name path>id" and the user as "name\id" (sp checked_out_by).
            Dim strOutBy As String = CStr(objDB.storeProcedureDataTable("checked_out_by", New ArrayList From {"FILEID"}, New ArrayList From {strId}).Rows(0)("CHECKEDOUTBY"))
            Using frm As New frmRequestCheckIn(GetPath(strId, "N").Split(">"c)(1) & ">" & strId, strOutBy)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Edit in the client: the focused document (checked out by the user, else checked out now) opens for editing.</summary>
    Private Sub mnuEditInMelranex_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuEditInMelranex.ItemClick, miEditInMelranex.ItemClick, popEditInMelranex.ItemClick
        Try
            Dim strId As String
            If e IsNot Nothing AndAlso e.Item Is miEditInMelranex Then
                strId = WFDocumentId()
            Else
                If Not blnClickOnGrid OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
                strId = GridRowId(gvActiveView.GetFocusedDataRow())
            End If
            If Not strId.StartsWith("FL") Then Exit Sub
            Dim strPath As String = GetPath(strId, "N")
            If strPath = "False" Then Exit Sub
            Dim strName As String = IO.Path.GetFileName(strPath.Split(">"c)(1))
            If Not IsCheckoutByMe(strId) Then
                If IsCheckOut(strId) Then
                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If Not CheckOutItems(New List(Of String()) From {New String() {strPath.Split(">"c)(0), strId, strName}}, New List(Of DataRow)) Then Exit Sub
            End If
            clsFile.EditInMelranex(strId, strName, CStr(DbScalar("SELECT SECURITYID FROM CONTAINER WHERE FILEID=@P0", strId) & ""),
                                   CStr(DbScalar("SELECT OWNERID FROM CONTAINER WHERE FILEID=@P0", strId) & ""), IO.Path.GetDirectoryName(strPath.Split(">"c)(0)))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Import, scan, new documents "
    ''' <summary>The id path of the folder a new document, import or scan goes to: the grid's folder row, else the tree's folder.</summary>
    Private Function TargetFolderPath(ByVal blnTree As Boolean) As String
        If Not blnTree AndAlso gvActiveView IsNot Nothing AndAlso gvActiveView.FocusedRowHandle >= 0 AndAlso CStr(gvActiveView.GetFocusedRowCellValue("TAG") & "") = "b" Then
            Return CStr(gvActiveView.GetFocusedRowCellValue("PATH"))
        End If
        If TreeNodeId(trvExplorer.FocusedNode) = "" Then Return ""
        Return CStr(trvExplorer.FocusedNode("PATH"))
    End Function

    ''' <summary>Import: the import dialog for the folder; the user picks the files and their profile values there.</summary>
    Private Sub mnuImportDocs_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuImportDocs.ItemClick, tbtnImport.ItemClick, popImportDocsGrid.ItemClick, popImportDocsGridBlank.ItemClick, popImportDoscTree.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popImportDoscTree, popImportDocsGridBlank}, New BarItem() {popImportDocsGrid})
            Dim strPath As String = TargetFolderPath(blnTree)
            If strPath = "" Then Exit Sub
            If Not FileFolderRight(IO.Path.GetFileName(strPath), MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ImportFiles(strPath, Nothing, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The import dialog (frmAddFileFolder) for a folder, with files already chosen (arrFiles) or none.</summary>
    Private Function ImportFiles(ByVal strPath As String, ByVal arrFiles As ArrayList, ByVal blnNewDocument As Boolean) As Boolean
        If IsCabinetRestricted(IO.Path.GetFileName(strPath)) Then
            frmImport = New frmAddFileFolder("", blnNewDocument)
            frmImport.rdgFiling.SelectedIndex = 1
            frmImport.rdgFiling.Enabled = False
        Else
            frmImport = New frmAddFileFolder(strPath, blnNewDocument)
            frmImport.GET_PROFILE_SECTION()
        End If
        Try
            If arrFiles IsNot Nothing AndAlso arrFiles.Count > 0 Then
                frmImport.intFolderPathLength = CStr(arrFiles(0)).LastIndexOf(IO.Path.DirectorySeparatorChar)
                frmImport.AddFileFolder(arrFiles, Nothing)
                If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then frmImport.AddProfPro(False)
                frmImport.arrImpFilesFolders.AddRange(arrFiles)
            End If
            blnActivate = True
            Dim blnOK As Boolean = frmImport.ShowDialog(Me) = DialogResult.OK
            blnActivate = False
            EditHashTable(IO.Path.GetFileName(strPath), True)
            mnuRefresh_ItemClick(Nothing, Nothing)
            Return blnOK
        Finally
            frmImport.Dispose()
            frmImport = Nothing
        End Try
    End Function

    ''' <summary>Scan: the scanner window, its pages filed into the folder.</summary>
    Private Sub mnuScanDocs_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuScanDocs.ItemClick, tbtnScan.ItemClick, popScanDocsGrid.ItemClick, popScanDocsGridBlank.ItemClick, popScanDocsTree.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popScanDocsTree, popScanDocsGridBlank}, New BarItem() {popScanDocsGrid})
            Dim strPath As String = TargetFolderPath(blnTree)
            If strPath = "" Then Exit Sub
            If Not FileFolderRight(IO.Path.GetFileName(strPath), MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strSection As String = ""
            If tcChild IsNot Nothing AndAlso tcmain.SelectedTabPage.Controls.Contains(tcChild) AndAlso tcChild.SelectedTabPage IsNot Nothing Then strSection = CStr(tcChild.SelectedTabPage.Tag & "")
            blnScan = True
            Using frm As New frmgdpict_scanner(strPath, "", False, strSection)
                frm.ShowDialog(Me)
            End Using
            blnScan = False
            EditHashTable(IO.Path.GetFileName(strPath), True)
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            blnScan = False
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Scan to File / Add Pages: the pages scanned are added to the focused document, which is
    ''' checked out for it (the scanner appends to the checked-out copy) and checked in after.
    ''' </summary>
    Private Sub popScantofilegrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popScantofilegrid.ItemClick, tbtnsubScanaddpages.ItemClick
        Try
            blnClickOnGrid = True
            Dim dr As DataRow = gvActiveView.GetFocusedDataRow()
            If dr Is Nothing Then Exit Sub
            Dim strId As String = GridRowId(dr)
            If Not strId.StartsWith("FL") Then Exit Sub
            If Not FileFolderRight(strId, MainModule.RIGHT.CREATEVERSION) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If Not IsCheckoutByMe(strId) Then
                blnCheckoutScan = True
                If Not CheckOutItems(New List(Of String()) From {New String() {CStr(dr("PATH")), strId, CStr(dr("NAME"))}}, New List(Of DataRow) From {dr}) Then Exit Sub
            End If
            strCheckoutFilePath = GetCheckOutPathValue()
            Using frm As New frmgdpict_scanner(IO.Path.GetDirectoryName(CStr(dr("PATH"))), CStr(dr("NAME")), True, CStr(dr("SECTIONID") & ""))
                frm.ShowDialog(Me)
            End Using
            blnCheckoutScan = False
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            blnCheckoutScan = False
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>New Folders from CSV: the new-folder dialog in its CSV mode, under the folder.</summary>
    Private Sub popNewFoldersCSV_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popNewFoldersCSV.ItemClick, popFoldersFromCSVGrid.ItemClick, popupNewFolderCSV.ItemClick, popupCSVNewFolder.ItemClick, popupNewCSVFolder.ItemClick, popupNewFolderFromCSV.ItemClick
        Try
            Dim blnTree As Boolean = CommandOnTree(e, New BarItem() {popupNewFolderCSV, popNewFoldersCSV, popFoldersFromCSVGrid}, Nothing)
            Dim strPath As String = TargetFolderPath(blnTree)
            If strPath = "" Then Exit Sub
            If Not FileFolderRight(IO.Path.GetFileName(strPath), MainModule.RIGHT.NEWFOLDER) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Using frm As New frmNewfolder(strPath, "", False, True)
                frm.ShowDialog(Me)
            End Using
            EditHashTable(IO.Path.GetFileName(strPath), True)
            RefreshTree(trvExplorer.FindNodeByFieldValue("PATH", strPath))
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popupNewRtf_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupNewRtf.ItemClick
        NewBlankDocument(".rtf")
    End Sub

    Private Sub popupNewExcel_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupNewExcel.ItemClick
        NewBlankDocument(".xlsx")
    End Sub

    Private Sub popNewPDF_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popNewPDF.ItemClick
        NewBlankDocument(".pdf")
    End Sub

    ''' <summary>
    ''' A new empty document (rich text, spreadsheet or PDF) made in the user's temporary folder and
    ''' filed into the folder through the import dialog, which names it and takes its profile.
    ''' </summary>
    Private Sub NewBlankDocument(ByVal strExtension As String)
        Try
            Dim strPath As String = TargetFolderPath(Not blnClickOnGrid)
            If strPath = "" Then Exit Sub
            If Not FileFolderRight(IO.Path.GetFileName(strPath), MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strDir As String = IO.Path.Combine(strDownloadPath, "New", Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim strFile As String = IO.Path.Combine(strDir, "New Document" & strExtension)
            Select Case strExtension
                Case ".rtf"
                    IO.File.WriteAllText(strFile, "{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\f0\fs22\par}")
                Case ".xlsx"
                    Using book As New DevExpress.Spreadsheet.Workbook
                        book.SaveDocument(strFile, DevExpress.Spreadsheet.DocumentFormat.Xlsx)
                    End Using
                Case ".pdf"
                    Using server As New DevExpress.XtraRichEdit.RichEditDocumentServer
                        Using fs As New IO.FileStream(strFile, IO.FileMode.Create)
                            server.ExportToPdf(fs)
                        End Using
                    End Using
            End Select
            ImportFiles(strPath, New ArrayList From {strFile}, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Import New Version: a file the user picks becomes the focused document's new version, with
    ''' the version note asked (IMPORTNEWFILEVERSION).
    ''' </summary>
    Private Sub popmnuImportNewVersion_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popmnuImportNewVersion.ItemClick
        Try
            blnClickOnGrid = True
            Dim dr As DataRow = gvActiveView.GetFocusedDataRow()
            If dr Is Nothing Then Exit Sub
            Dim strId As String = GridRowId(dr)
            If Not strId.StartsWith("FL") Then Exit Sub
            If Not FileFolderRight(CStr(dr("SEID") & ""), CStr(dr("OWNERID") & ""), MainModule.RIGHT.CREATEVERSION, strId) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If IsCheckOut(strId) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim strFile As String
            Using dlg As New OpenFileDialog
                dlg.Filter = "*" & IO.Path.GetExtension(CStr(dr("NAME"))) & "|*" & IO.Path.GetExtension(CStr(dr("NAME"))) & "|*.*|*.*"
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                strFile = dlg.FileName
            End Using
            Dim strNote As String = ""
            Using frmNote As New frmAddVersionNotes
                If frmNote.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                strNote = frmNote.txtVerNotes.Text.Trim
            End Using
            Dim data() As Byte = GetBytesFromFile(strFile)
            If data Is Nothing Then Exit Sub
            Dim intPages As Integer = 0
            Dim thumb() As Byte = createthumbnailDevexpress(strFile, WT, HT, intPages, 1)
            objDB.storeProcedureNonQuery("IMPORTNEWFILEVERSION", New ArrayList From {"SRCFILEID", "CURRENTUSER", "SAVEASEXTNAME", "SAVEASDOCUMENT", "THUMB", "PGCOUNT", "VERNOTE"},
                                         New ArrayList From {strId, strUserId, CStr(dr("NAME")), data, If(thumb Is Nothing, CObj(DBNull.Value), thumb), intPages, strNote})
            AddEvent(strId, AuditEvent.VersionChanged, IO.Path.GetFileName(strFile), AuditAccess.Access)
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
