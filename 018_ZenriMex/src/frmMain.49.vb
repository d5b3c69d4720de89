Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

''' <summary>
''' The PDF tools of the grid's menu (edit, reorder, advanced edit, image-based editing, append,
''' merge, split, separate pages) and the fields the quick search looks in (SearchinTab).
''' </summary>
Partial Public Class frmMain

#Region " The document edited "
    ''' <summary>The grid's focused document when it is a PDF (or, with blnImage, a picture); else a word to the user and Nothing.</summary>
    Private Function FocusedPdfRow(Optional ByVal blnImage As Boolean = False) As DataRow
        blnClickOnGrid = True
        Dim dr As DataRow = If(gvActiveView Is Nothing, Nothing, gvActiveView.GetFocusedDataRow())
        If dr Is Nothing OrElse Not GridRowId(dr).StartsWith("FL") Then Return Nothing
        Dim strExt As String = IO.Path.GetExtension(CStr(dr("NAME") & "")).ToUpper(Cl_En)
        If strExt = ".PDF" OrElse (blnImage AndAlso Array.IndexOf(New String() {".TIF", ".TIFF", ".JPG", ".JPEG", ".PNG", ".BMP", ".GIF"}, strExt) >= 0) Then Return dr
        XtraMessageBox.Show("Please choose a PDF document" & If(blnImage, " or a picture.", "."), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return Nothing
    End Function

    ''' <summary>
    ''' The local copy of a document to edit: checked out by the user (now, when it is not yet),
    ''' in the check-out folder; "" when it cannot be had (out to another user, no right).
    ''' </summary>
    Private Function CheckedOutCopy(ByVal dr As DataRow) As String
        Dim strId As String = GridRowId(dr)
        Dim strName As String = CStr(dr("NAME"))
        If Not FileFolderRight(strId, MainModule.RIGHT.CREATEVERSION) Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return ""
        End If
        If Not IsCheckoutByMe(strId) Then
            If IsCheckOut(strId) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return ""
            End If
            If Not CheckOutItems(New List(Of String()) From {New String() {CStr(dr("PATH")), strId, strName}}, New List(Of DataRow) From {dr}) Then Return ""
        End If
        Dim strLocal As String = CheckedOutFilePath(strId)
        If Not IO.File.Exists(strLocal) AndAlso Not DownloadFile(strLocal, strId, True, False, Nothing, True, True) Then Return ""
        Return strLocal
    End Function

    ''' <summary>Edit PDF (and Reorder): the focused PDF, checked out, in the client's PDF editor; Reorder opens the editor's page order at once.</summary>
    Private Sub popEditpdfgrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popEditpdfgrid.ItemClick, popReorderGrid.ItemClick, tbtnsubReorderPages.ItemClick
        Try
            Dim dr As DataRow = FocusedPdfRow()
            If dr Is Nothing Then Exit Sub
            Dim strLocal As String = CheckedOutCopy(dr)
            If strLocal = "" Then Exit Sub
            Dim strId As String = GridRowId(dr)
            Dim frm As frmPdfEditor
            If hstfrmPdfEditor.Contains(strId) AndAlso Not CType(hstfrmPdfEditor(strId), Form).IsDisposed Then
                frm = CType(hstfrmPdfEditor(strId), frmPdfEditor)
                frm.Activate()
            Else
                frm = New frmPdfEditor(CStr(dr("PATH")), strLocal, False, "")
                hstfrmPdfEditor(strId) = frm
                frm.Show()
            End If
            frmobjpdfeditor = frm
            If e IsNot Nothing AndAlso (e.Item Is popReorderGrid OrElse e.Item Is tbtnsubReorderPages) Then frm.tbtnReorder.PerformClick()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Advanced Edit: the focused PDF, checked out, in the full PDF editor (check-in and undo from its menu).</summary>
    Private Sub tbtnsubAdvanceEdit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnsubAdvanceEdit.ItemClick
        Try
            Dim dr As DataRow = FocusedPdfRow()
            If dr Is Nothing Then Exit Sub
            Dim strLocal As String = CheckedOutCopy(dr)
            If strLocal = "" Then Exit Sub
            Dim frm As New frmPDFEditor_X(strLocal, CStr(dr("PATH")), "EDIT")
            frm.Show()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Image Based Editing: the focused PDF or picture, checked out, in the image editor (clean-up, crop, redaction ...).</summary>
    Private Sub tbtnImageBasedEditing_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnImageBasedEditing.ItemClick
        Try
            Dim dr As DataRow = FocusedPdfRow(True)
            If dr Is Nothing Then Exit Sub
            Dim strLocal As String = CheckedOutCopy(dr)
            If strLocal = "" Then Exit Sub
            Dim frm As New frmImageEditor(strLocal, CStr(dr("PATH")))
            frm.Show()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Append, merge, split, separate "
    ''' <summary>Append PDF: another PDF of the vault, picked, is added at the end of the focused one (a new version of it).</summary>
    Private Sub popmnuApndPdf_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popmnuApndPdf.ItemClick, tbtnsubAppendFile.ItemClick
        Try
            Dim dr As DataRow = FocusedPdfRow()
            If dr Is Nothing Then Exit Sub
            Dim frm As New OpenVault.frmOpenvault(strUserId, "TASK", "", False, "*.pdf", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.arrIDPath.Count = 0 Then Exit Sub
            Dim strSource As String = IO.Path.GetFileName(CStr(frm.arrIDPath(0)))
            If Not CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strSource) & "").ToUpper(Cl_En).EndsWith(".PDF") Then
                FocusedPdfRow() : Exit Sub
            End If
            AppendPDFFile(False, strSource, CStr(dr("PATH")), CStr(dr("SEID") & ""), CStr(dr("OWNERID") & ""))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Merge: the selected PDFs, in the order selected, become one new document in the folder ("first name_merged.pdf").</summary>
    Private Sub popMergeFile_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popMergeFile.ItemClick
        Try
            blnClickOnGrid = True
            Dim rows As List(Of DataRow) = SelectedGridRows().FindAll(Function(r) GridRowId(r).StartsWith("FL"))
            If rows.Count < 2 OrElse rows.Exists(Function(r) Not CStr(r("NAME")).ToUpper(Cl_En).EndsWith(".PDF")) Then
                XtraMessageBox.Show("Please choose two or more PDF documents.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim strFolder As String = IO.Path.GetDirectoryName(CStr(rows(0)("PATH")))
            If Not FileFolderRight(IO.Path.GetFileName(strFolder), MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            WaitCursor()
            Dim strFile As String = IO.Path.Combine(PdfWorkFolder(), IO.Path.GetFileNameWithoutExtension(CStr(rows(0)("NAME"))) & "_merged.pdf")
            Using pdf As New DevExpress.Pdf.PdfDocumentProcessor
                For i As Integer = 0 To rows.Count - 1
                    Dim ms As IO.MemoryStream = PdfOfRow(rows(i))
                    If ms Is Nothing Then Exit Sub
                    If i = 0 Then pdf.LoadDocument(ms) Else pdf.AppendDocument(ms)
                Next
                pdf.SaveDocument(strFile)
            End Using
            ImportPdfParts(strFolder, New List(Of String) From {strFile}, GridRowId(rows(0)))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>Split PDF: the focused PDF split at a page, or every N pages, into new documents of its folder; the original stays.</summary>
    Private Sub popmnuSplitPdf_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popmnuSplitPdf.ItemClick, tbtnsubSpiltExtPages.ItemClick
        SplitFocusedPdf(False)
    End Sub

    ''' <summary>Separate All Pages: each page of the focused PDF becomes a document of its folder.</summary>
    Private Sub popSeparateAllPages_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popSeparateAllPages.ItemClick
        SplitFocusedPdf(True)
    End Sub

    Private Sub SplitFocusedPdf(ByVal blnEveryPage As Boolean)
        Try
            Dim dr As DataRow = FocusedPdfRow()
            If dr Is Nothing Then Exit Sub
            Dim strFolder As String = IO.Path.GetDirectoryName(CStr(dr("PATH")))
            If Not FileFolderRight(IO.Path.GetFileName(strFolder), MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim ms As IO.MemoryStream = PdfOfRow(dr)
            If ms Is Nothing Then Exit Sub
            Dim data() As Byte = ms.ToArray
            Dim intPages As Integer
            Using pdf As New DevExpress.Pdf.PdfDocumentProcessor
                pdf.LoadDocument(New IO.MemoryStream(data))
                intPages = pdf.Document.Pages.Count
            End Using
            If intPages < 2 Then
                XtraMessageBox.Show(Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim ranges As List(Of Integer()) = PageRanges(intPages, If(blnEveryPage, 1, 0), 0)
            If Not blnEveryPage Then
                Using frm As New frmSplitPDFDialog(intPages)
                    If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    If frm.rdgSplitOptions.SelectedIndex = 1 Then
                        ranges = PageRanges(intPages, CInt(frm.spnAtEveryNpage.Value), 0)
                    Else
                        ranges = PageRanges(intPages, 0, CInt(frm.spnPageNo.Value))
                    End If
                End Using
            End If
            If ranges.Count < 2 Then
                XtraMessageBox.Show(Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            WaitCursor()
            Dim strBase As String = IO.Path.GetFileNameWithoutExtension(CStr(dr("NAME")))
            Dim lstFiles As New List(Of String)
            For i As Integer = 0 To ranges.Count - 1
                Dim strFile As String = IO.Path.Combine(PdfWorkFolder(), strBase & "_" & (i + 1) & ".pdf")
                Using pdf As New DevExpress.Pdf.PdfDocumentProcessor
                    pdf.LoadDocument(New IO.MemoryStream(data))
                    For intPage As Integer = intPages To 1 Step -1
                        If intPage < ranges(i)(0) OrElse intPage > ranges(i)(1) Then pdf.DeletePage(intPage)
                    Next
                    pdf.SaveDocument(strFile)
                End Using
                lstFiles.Add(strFile)
            Next
            If ImportPdfParts(strFolder, lstFiles, GridRowId(dr)) Then
                XtraMessageBox.Show(Message("A198"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' The page ranges (first, last; from 1) of a split: every intEvery pages, or at page
    ''' intAt (pages before it, then it and the rest). 7 pages every 3: 1-3, 4-6, 7-7; at 3: 1-2, 3-7.
    ''' </summary>
    Friend Shared Function PageRanges(ByVal intPages As Integer, ByVal intEvery As Integer, ByVal intAt As Integer) As List(Of Integer())
        Dim lst As New List(Of Integer())
        If intEvery > 0 Then
            For intFirst As Integer = 1 To intPages Step intEvery
                lst.Add(New Integer() {intFirst, Math.Min(intPages, intFirst + intEvery - 1)})
            Next
        ElseIf intAt > 1 AndAlso intAt <= intPages Then
            lst.Add(New Integer() {1, intAt - 1})
            lst.Add(New Integer() {intAt, intPages})
        End If
        Return lst
    End Function

    ''' <summary>A document of the grid (a PDF the user may read), in memory; Nothing when it cannot be read.</summary>
    Private Function PdfOfRow(ByVal dr As DataRow) As IO.MemoryStream
        Dim strId As String = GridRowId(dr)
        If Not FileFolderRight(strId, MainModule.RIGHT.READ) Then
            XtraMessageBox.Show(Message("A49") & vbNewLine & CStr(dr("NAME")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End If
        Dim ms As New IO.MemoryStream
        If Not DownloadFile(CStr(dr("NAME")), strId, False, False, ms, False, False) Then Return Nothing
        ms.Position = 0
        Return ms
    End Function

    ''' <summary>A fresh folder for the PDFs made from vault documents before they are imported.</summary>
    Private Function PdfWorkFolder() As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ZenriMexPdf", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    ''' <summary>
    ''' New documents (local PDFs) into a folder (its id path) through the import of the paste table,
    ''' with the profile and index values of the document they came from.
    ''' </summary>
    Private Function ImportPdfParts(ByVal strFolderIdPath As String, ByVal lstFiles As List(Of String), ByVal strSourceId As String) As Boolean
        dsFile = Schema_dataset()
        objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID, AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & IO.Path.GetFileName(strFolderIdPath).Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")
        Dim dtValues As DataTable = DbTable("SELECT C.PROFID AS PROFILEID, P.PROPERTYID, P.PROPERTYVALUE FROM CONTAINER C JOIN FILEPROPERTIES P ON P.FILEID=C.FILEID WHERE C.FILEID=@P0", strSourceId)
        Dim strProfId As String = CStr(DbScalar("SELECT PROFID FROM CONTAINER WHERE FILEID=@P0", strSourceId) & "").Trim
        If strProfId = "-1" Then strProfId = ""
        For Each strFile As String In lstFiles
            Fillproperties_tiff(dtValues, strFile)
            Fillcontainer_tiff(strFolderIdPath, strFile, IO.Path.GetFileName(strFile), "", "", strProfId)
        Next
        blnImport = True
        blnCancelOverwrite = False
        clsFile.Import()
        Return Not blnCancelOverwrite
    End Function
#End Region

#Region " The fields the quick search looks in "
    Private objSearchInWindow As XtraForm

    ''' <summary>
    ''' Search Options: the fields the quick search looks in (name, text in the files, description,
    ''' document notes, index values, version notes, or a document id), kept for the user; Search
    ''' there runs it. Columns... sets the columns of the search results.
    ''' </summary>
    Private Sub tbtnSearchOptions_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnSearchOptions.ItemClick
        Try
            objSearchInWindow = New XtraForm With {.Text = strDVTitleClient & " - " & tbtnSearchOptions.Caption, .FormBorderStyle = FormBorderStyle.FixedToolWindow,
                                                   .StartPosition = FormStartPosition.CenterScreen, .ShowInTaskbar = False}
            Dim ctl As New SearchinTab With {.Dock = DockStyle.Fill}
            ctl.txtSearch.Text = CStr(tbtnSearchMain.EditValue & "")
            AddHandler ctl.btnSearchClicked, AddressOf SearchinTab_btnSearchClicked
            Dim btnColumns As New SimpleButton With {.Text = "Columns...", .Dock = DockStyle.Bottom}
            AddHandler btnColumns.Click, Sub()
                                             Using frm As New frmSearchOptions
                                                 frm.ShowDialog(objSearchInWindow)
                                             End Using
                                         End Sub
            objSearchInWindow.ClientSize = New Size(ctl.Width, ctl.Height + btnColumns.Height)
            objSearchInWindow.Controls.Add(ctl)
            objSearchInWindow.Controls.Add(btnColumns)
            objSearchInWindow.ShowDialog(Me)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            If objSearchInWindow IsNot Nothing Then objSearchInWindow.Dispose()
            objSearchInWindow = Nothing
        End Try
    End Sub

    Private Sub SearchinTab_btnSearchClicked(ByVal blnName As Boolean, ByVal blnTextinfile As Boolean, ByVal blndesc As Boolean, ByVal blndocnotes As Boolean, ByVal blnindex As Boolean, ByVal blnvernotes As Boolean, ByVal blndocid As Boolean, ByVal txtsearch As String, ByVal cond As Integer)
        If objSearchInWindow IsNot Nothing Then objSearchInWindow.Close()
        QuickSearch(txtsearch)
    End Sub

    ''' <summary>The fields the quick search looks in, as Search Options keeps them: text fields, index values, text in files, document id.</summary>
    Private Sub SearchFields(ByRef blnTextFields As Boolean, ByRef blnIndex As Boolean, ByRef blnContent As Boolean, ByRef blnDocId As Boolean)
        Dim strOptions As String = CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.searchtxtoptions, Nothing) & "")
        If Not strOptions.Contains("=") Then
            blnTextFields = True : blnIndex = False : blnContent = True : blnDocId = False
            Exit Sub
        End If
        Dim lst As New List(Of String)(strOptions.Split(","c))
        blnDocId = lst.Contains("chkDocId=True")
        blnTextFields = lst.Contains("chkName=True") OrElse lst.Contains("chkDesc=True") OrElse lst.Contains("chkDocNotes=True") OrElse lst.Contains("chkVerNote=True")
        blnIndex = lst.Contains("chkIndex=True")
        blnContent = lst.Contains("chkTextInFiles=True")
    End Sub
#End Region

End Class
