' Menu handlers of the PDF editor form that act on the document loaded in AxVSPDFEdit1: merging in
' another PDF, extracting or splitting pages into new files, showing page text in Notepad, adding
' blank pages, exporting the page as an image, and starting check-in. Most handlers open a modal
' dialog, check its choices against AxVSPDFEdit1.pageCount, call the editor control, and then
' refresh the page counter in bstStPageno. Split and extract write their output under the user's
' temp directory and pass each file to objMain.Fillproperties_tiff and Fillcontainer_tiff before
' clsFile.Import runs with blnImport set. Most handlers log exceptions with WriteLog and show them
' only when show_error is set.
Imports VSPDFEditorX
Imports System.IO
Imports dvCommon
Imports DevExpress.XtraEditors


Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm



#Region " MENU MERGE "


    ''' <summary>
    ''' Inserts pages of a second PDF, chosen in frmPdfMerge, into the open document. The dialog
    ''' receives the name of the folder that contains strFullParentIDPath. A protected source file
    ''' is unlocked first through open_pswdDFile_merge, which leaves the password in strmergepswd.
    ''' </summary>
    Private Sub btnMerge_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMerge.ItemClick, tbtnMerge.ItemClick
        Dim objfrmmerge As frmPdfMerge
        Dim flname, strPageRange As String
        Dim pass_merge As String = ""
        strPageRange = "0-"
        Try

            objfrmmerge = New frmPdfMerge(False, Path.GetFileName(Path.GetDirectoryName(Me.strFullParentIDPath)))
            Me.blnpswd = False
            If objfrmmerge.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Cleared before each merge so an unprotected file is inserted with an empty
                ' password rather than one left over from an earlier merge.
                Me.strmergepswd = ""
                flname = objfrmmerge.strfladrs
                ' A False result with an empty password means the source is protected, so
                ' open_pswdDFile_merge asks for the password. If it leaves "#1" in strmergepswd,
                ' message A193 is shown and the merge stops with no pages inserted.
                If Me.AxVSPDFEdit1.IsPasswordOK(flname, "") = False Then
                    Me.open_pswdDFile_merge(flname)
                    If Me.strmergepswd = "#1" Then
                        Me.strmergepswd = ""
                        XtraMessageBox.Show(Me, MainModule.Message("A193"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If

                ' Both branches overwrite the "0-" default, so that default never reaches
                ' insertPagesFromPDF.
                If objfrmmerge.RdgPgRng.SelectedIndex = 1 Then
                    strPageRange = objfrmmerge.txtPgRng.Text
                Else
                    strPageRange = objfrmmerge.strPgRng
                End If


                ' radgrpPos indexes 0 to 5 map to end, beginning, after current page, before
                ' current page, after annotated page and odd pages. Any other index inserts
                ' nothing, but the counter below is still refreshed.
                If objfrmmerge.radgrpPos.SelectedIndex = 0 Then
                    AxVSPDFEdit1.insertPagesFromPDF(flname, strmergepswd, strPageRange, TxVSPDFInsertPagesPosition.VSPDFInsertPagesEnd)
                ElseIf objfrmmerge.radgrpPos.SelectedIndex = 1 Then
                    AxVSPDFEdit1.insertPagesFromPDF(flname, strmergepswd, strPageRange, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBegin)
                ElseIf objfrmmerge.radgrpPos.SelectedIndex = 2 Then
                    AxVSPDFEdit1.insertPagesFromPDF(flname, strmergepswd, strPageRange, TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterCurrentPage)
                ElseIf objfrmmerge.radgrpPos.SelectedIndex = 3 Then
                    AxVSPDFEdit1.insertPagesFromPDF(flname, strmergepswd, strPageRange, TxVSPDFInsertPagesPosition.VSPDFInsertPagesBeforeCurrentPage)
                ElseIf objfrmmerge.radgrpPos.SelectedIndex = 4 Then
                    AxVSPDFEdit1.insertPagesFromPDF(flname, strmergepswd, strPageRange, TxVSPDFInsertPagesPosition.VSPDFInsertPagesAfterAnnotatedPage)
                ElseIf objfrmmerge.radgrpPos.SelectedIndex = 5 Then
                    AxVSPDFEdit1.insertPagesFromPDF(flname, strmergepswd, strPageRange, TxVSPDFInsertPagesPosition.VSPDFInsertPagesOddPages)
                End If
                ' Shows the resource text followed by current page and page count, for example "2
                ' / 9" when page 2 of nine pages is current.
                bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "MENU SPLIT"

    ''' <summary>
    ''' Checks a page-range string such as "1-3,7" against the open document. It splits the string
    ''' on commas, splits any part holding a dash into its endpoints, and requires every endpoint to
    ''' lie in 1..pageCount. With five pages, "1-3,7" yields 1, 3 and 7; 7 is too high, so message
    ''' A195 is shown and False is returned. Only endpoints are tested, and the first failing value
    ''' decides which message appears.
    ''' </summary>
    Private Function Chk_page_Exists(ByVal strPgRng As String)
        Dim pages As Object = New Object()
        Dim strPagesAray, strPage, strArrPage As String
        Dim arrpagenumnbers As New ArrayList
        Dim strPagesArray() As String
        Dim strArrPageArray() As String


        strPagesAray = strPgRng
        strPagesArray = strPagesAray.Split(",")
        For Each strPage In strPagesArray
            If InStr(strPage, "-") Then
                strArrPageArray = strPage.Split("-")
                For Each strArrPage In strArrPageArray
                    arrpagenumnbers.Add(strArrPage)
                Next
            Else
                arrpagenumnbers.Add(strPage)
            End If
        Next
        For Each pages In arrpagenumnbers
            ' Values above the page count get A195 and zero or negative values get A200. CInt
            ' throws on a part that is not a number, and the calling handler's catch block
            ' receives that exception.
            If CInt(pages.ToString()) > AxVSPDFEdit1.pageCount Then
                XtraMessageBox.Show(Me, MainModule.Message("A195"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            ElseIf CInt(pages.ToString()) <= 0 Then
                XtraMessageBox.Show(Me, MainModule.Message("A200"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        Next
        Return True
    End Function

    ''' <summary>
    ''' Extracts pages to new PDF files, or splits the open document in two, then imports the
    ''' results into the folder chosen in frmPdfExtract. rdgSplt 0 means extract: rgppgrng 0 takes
    ''' the current page, 1 a typed range and 2 fixed-size chunks. rdgSplt 1 splits at a page.
    ''' Inputs are checked before any file is written, and a failed check returns with nothing
    ''' changed.
    ''' </summary>
    Private Sub btnSpltfl_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpltfl.ItemClick, tbtnSplit.ItemClick
        Dim strPdfName As String = Path.GetFileName(Path.GetDirectoryName(Me.strFullParentIDPath))
        Dim dlgextract As frmPdfExtract = New frmPdfExtract(Me.AxVSPDFEdit1.pageCount, Path.GetFileName(Me.strfladrs), False, strPdfName)
        Dim strFullFolderPath As String

        Try

            If dlgextract.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A typed range is checked with Chk_page_Exists, which shows its own message when
                ' the check fails.
                If dlgextract.rdgSplt.SelectedIndex = 0 AndAlso dlgextract.rgppgrng.SelectedIndex = 1 Then
                    If Not Chk_page_Exists(dlgextract.txtpgrng.Text.Trim()) Then
                        Return
                    End If

                ElseIf dlgextract.rdgSplt.SelectedIndex = 0 AndAlso dlgextract.rgppgrng.SelectedIndex = 2 Then
                    ' The chunk size must lie in 1..pageCount, and the same two messages as in
                    ' Chk_page_Exists are used.
                    If CInt(dlgextract.spnExtract.EditValue) > (AxVSPDFEdit1.pageCount) Then
                        XtraMessageBox.Show(Me, MainModule.Message("A195"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    ElseIf CInt(dlgextract.spnExtract.EditValue) <= 0 Then
                        XtraMessageBox.Show(Me, MainModule.Message("A200"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return

                    End If

                ElseIf dlgextract.rdgSplt.SelectedIndex = 1 Then
                    ' The split page must also lie in 1..pageCount.
                    If CInt(dlgextract.spnSplit.EditValue) > AxVSPDFEdit1.pageCount Then
                        XtraMessageBox.Show(Me, MainModule.Message("A195"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return

                    ElseIf CInt(dlgextract.spnSplit.EditValue) <= 0 Then
                        XtraMessageBox.Show(Me, MainModule.Message("A200"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                End If
                ' Output goes into a subfolder of the temp directory named by the text of btnsave,
                ' which is created here if it is missing.
                If (Not Directory.Exists(Path.GetTempPath & dlgextract.btnsave.Text.Trim)) Then
                    Directory.CreateDirectory(Path.GetTempPath & dlgextract.btnsave.Text.Trim)
                End If

                Dim strPath As String
                Dim tmpFullPath As String
                Dim strFileIdExplorerView As String
                strFileIdExplorerView = Path.GetFileName(strFullParentIDPath)
                Dim dtfileversion As New DataTable
                Dim inams As New ArrayList
                Dim ivals As New ArrayList
                Dim objclsFile As New clsFile(Nothing, Nothing)

                dsFile = Schema_dataset()
                ' Loads the destination folder's FOLDERSTRUCTURE row into a fresh schema dataset
                ' as table DESTINATIONFOLDER. Single quotes in the folder ID are doubled so the
                ' SQL literal stays well formed.
                objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID, AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Path.GetFileName(dlgextract.strfldrnm).Replace("'", "''") & "'", dsFile, "DESTINATIONFOLDER")
                If (Not Directory.Exists(Path.GetTempPath & dlgextract.btnsave.Text.Trim)) Then
                    Directory.CreateDirectory(Path.GetTempPath & dlgextract.btnsave.Text.Trim)
                End If

                ' GETALL is called with INTID 3, the file ID taken from the last segment of
                ' strFullParentIDPath, and the current user. Its first row supplies PROFILEID, so
                ' an empty result makes Rows(0) throw and the handler ends in the catch block.
                inams.Add("INTID")
                ivals.Add(3)
                inams.Add("FID")
                ivals.Add(Path.GetFileName(strFileIdExplorerView))
                inams.Add("UID")
                ivals.Add(strUserId)
                dtfileversion = objDB.storeProcedureDataTable("GETALL", inams, ivals, Nothing)
                inams.Clear()
                ivals.Clear()
                inams = Nothing
                ivals = Nothing

                Dim strProfId, strProfName, LatestVersion As String
                strProfId = dtfileversion.Rows(0)("PROFILEID")
                strProfName = ""
                LatestVersion = ""
                ' strfltosave is relative to the temp directory, so tmpFullPath becomes the temp
                ' path, then the btnsave folder, then the default file name held in the label's
                ' Tag.
                strfltosave = dlgextract.btnsave.Text.Trim & "\" & dlgextract.lblDefaultFileName.Tag.ToString
                strFullFolderPath = dlgextract.strfldrnm
                tmpFullPath = Path.GetTempPath
                tmpFullPath = tmpFullPath & strfltosave


                If dlgextract.rdgSplt.SelectedIndex = 0 Then
                    If dlgextract.rgppgrng.SelectedIndex = 0 Then
                        ' Current-page extraction writes a single file and registers it through
                        ' Fillproperties_tiff and then Fillcontainer_tiff, passing empty profile
                        ' name and version strings.
                        AxVSPDFEdit1.extractPagesToFile(tmpFullPath, AxVSPDFEdit1.CurrentPage)

                        Call objMain.Fillproperties_tiff(dtfileversion, tmpFullPath)
                        Call objMain.Fillcontainer_tiff(dlgextract.strfldrnm, tmpFullPath, Path.GetFileName(tmpFullPath), strProfName, LatestVersion, strProfId)
                    ElseIf dlgextract.rgppgrng.SelectedIndex = 1 Then
                        AxVSPDFEdit1.extractPagesToFile(tmpFullPath, dlgextract.txtpgrng.Text.Trim)
                        Call objMain.Fillproperties_tiff(dtfileversion, tmpFullPath)
                        Call objMain.Fillcontainer_tiff(dlgextract.strfldrnm, tmpFullPath, Path.GetFileName(tmpFullPath), strProfName, LatestVersion, strProfId)
                    Else
                        ' Chunked extraction asks the database for one file name per chunk,
                        ' requesting ceiling(pageCount / chunk size) names. With 10 pages and
                        ' chunks of 4, it requests 3 names, and the loop writes 1-4, 5-8 and then
                        ' 9-10, because the computed end of 12 is capped at 10. The page bounds
                        ' are Short, so counts above 32767 overflow.
                        Dim pdfStarting As Short = 1
                        Dim pdfNoOfPages As Short = Val(dlgextract.spnExtract.Value)
                        Dim i As Short
                        Dim dtpdfFileName As DataTable

                        WaitDialogFrm(My.Resources.App_WaitDialogMsg, Nothing)
                        ' The name pattern passed in is the mrufilename text followed by "-.pdf",
                        ' together with the PDF name and the number typed in txtAuto. Quotes are
                        ' doubled as in the folder query.
                        dtpdfFileName = objDB.cmdDataTable("SELECT * FROM FILEMAXNAMETABLE('" & dlgextract.mrufilename.Text.ToString.Replace("'", "''") & "-.pdf','" & Path.GetFileName(strPdfName).Replace("'", "''") & "'," & CDbl(dlgextract.txtAuto.Text) & "," & Math.Ceiling(AxVSPDFEdit1.pageCount / Val(dlgextract.spnExtract.Value)) & ")")
                        For i = 0 To dtpdfFileName.Rows.Count - 1
                            tmpFullPath = Path.GetTempPath
                            tmpFullPath += dlgextract.btnsave.Text.Trim & "\" & dtpdfFileName.Rows(i)(0)
                            AxVSPDFEdit1.extractPagesToFile(tmpFullPath, pdfStarting & "-" & pdfNoOfPages)
                            ' Each new chunk starts right after the current end, and the end grows
                            ' by the chunk size but never goes past the last page.
                            pdfStarting = pdfNoOfPages + 1
                            pdfNoOfPages = pdfNoOfPages + Val(dlgextract.spnExtract.Value)
                            If pdfNoOfPages > AxVSPDFEdit1.pageCount Then
                                pdfNoOfPages = AxVSPDFEdit1.pageCount
                            End If
                            ' Lets pending window messages run between chunks so the wait dialog
                            ' and the form can repaint.
                            Application.DoEvents()
                            Call objMain.Fillproperties_tiff(dtfileversion, tmpFullPath)
                            Call objMain.Fillcontainer_tiff(dlgextract.strfldrnm, tmpFullPath, Path.GetFileName(tmpFullPath), strProfName, LatestVersion, strProfId)
                        Next
                        Call WaitDialogFormClose(False)
                    End If

                Else
                    ' The new document takes the pages from the split page to the end.
                    strPath = CInt((dlgextract.spnSplit.EditValue).ToString()) & "-" & AxVSPDFEdit1.pageCount
                    AxVSPDFEdit1.extractPagesToFile(tmpFullPath, strPath)
                    ' With 10 pages and split page 4, "4-10" has already been written to the new
                    ' file. deletePages(4, 10 - 4 + 1 = 7) then removes those same seven pages,
                    ' leaving pages 1-3. Extraction must come first, because deletion changes both
                    ' the pages and pageCount.
                    AxVSPDFEdit1.deletePages(CInt((dlgextract.spnSplit.EditValue).ToString()), AxVSPDFEdit1.pageCount - CInt((dlgextract.spnSplit.EditValue).ToString()) + 1)
                    ' The shortened document overwrites the file at strfladrs, so a split changes
                    ' the original as well as creating a new file.
                    AxVSPDFEdit1.SaveEx(Me.strfladrs, TxVSPDFSaveMode.VSPDFSaveModeDefault)
                    Call objMain.Fillproperties_tiff(dtfileversion, tmpFullPath)
                    Call objMain.Fillcontainer_tiff(dlgextract.strfldrnm, tmpFullPath, Path.GetFileName(tmpFullPath), strProfName, LatestVersion, strProfId)

                End If
                bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                ' blnImport is set before clsFile.Import runs. blnCancelOverwrite is cleared so
                ' that a stale value cannot skip the hash-table update and the success message.
                blnImport = True
                blnCancelOverwrite = False
                clsFile.Import()
                If blnCancelOverwrite <> True Then
                    MainModule.EditHashTable(strPdfName, True)
                    ' A190 reports a finished extraction and A198 a finished split.
                    If dlgextract.rdgSplt.SelectedIndex = 0 Then
                        XtraMessageBox.Show(Me, MainModule.Message("A190"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        XtraMessageBox.Show(Me, MainModule.Message("A198"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If



        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        Finally
            ' The dialog is disposed and blnCancelOverwrite reset on every exit path, including
            ' the early returns after failed checks.
            dlgextract.Dispose()

            blnCancelOverwrite = False
        End Try
    End Sub
#End Region

#Region "MENU EXTRACT TEXT"

    ''' <summary>
    ''' Writes the text returned by getPageText to a new temp file and opens that file in Notepad.
    ''' </summary>
    Private Sub btnExtracttext_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExtracttext.ItemClick, tbtnextractText.ItemClick
        Try
            Dim sw As StreamWriter
            Dim tempPath As String
            Dim FileProc As System.Diagnostics.Process
            Dim pageStr As String = Me.AxVSPDFEdit1.getPageText()
            ' Errors from writing the file or starting the process are shown directly by this
            ' inner handler without WriteLog. The outer handler only sees failures from
            ' getPageText.
            Try
                tempPath = System.IO.Path.GetTempFileName()
                sw = New StreamWriter(tempPath)
                sw.Write(pageStr)
                sw.Close()
                FileProc = System.Diagnostics.Process.Start("notepad.exe", tempPath)
            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region

#Region "PASSWORD PDF DOCUMENT"
    ''' <summary>
    ''' Prompts for the password of the file at strfladrs and loads the file with it. A non-zero
    ''' result from Load shows A211 and calls this method again, so the prompt repeats until a load
    ''' succeeds or the user cancels. Cancelling sets blnpswd to False. Each wrong attempt adds one
    ''' more level of recursion.
    ''' </summary>
    Private Sub open_pswdDFile()
        Try

            ' A new dialog is created for each attempt and stored in objfrmpswd.
            Me.objfrmpswd = New frmPdfPswd
            If Me.objfrmpswd.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Me.AxVSPDFEdit1.Load(Me.strfladrs, Me.objfrmpswd.Textbox1.Text.Trim) <> 0 Then
                    XtraMessageBox.Show(MainModule.Message("A211"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK)
                    Call open_pswdDFile()
                End If
            Else
                Me.blnpswd = False
                Return
            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region " ADD PAGE "
    ''' <summary>
    ''' Inserts a blank page and sizes it from frmPdfPageSize, using either a preset paper size or a
    ''' custom width and height.
    ''' </summary>
    Private Sub btnAddPg_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddPg.ItemClick, tbtnNewPage.ItemClick

        Dim w As Double
        Dim h As Double
        Dim objfrmaddnewpg As New frmPdfPageSize
        Try
            Me.setViewTool_None()
            If objfrmaddnewpg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Sizes are held in inches. If grpPagesize is neither 0 nor 1, or no preset case
                ' matches, w and h stay 0.
                If objfrmaddnewpg.grpPagesize.SelectedIndex = 0 Then
                    Select Case objfrmaddnewpg.cmbpapersize.SelectedIndex
                        Case 0
                            'US letter	8.5in x 11in
                            w = 8.5 : h = 11 : Exit Select
                        Case 1
                            'US legal	8.5in x 14in
                            w = 8.5 : h = 14 : Exit Select
                        Case 2
                            'US tabloid	11in x 17in
                            w = 11 : h = 17 : Exit Select
                        Case 3
                            'US executive	7.5in x 10in
                            w = 7.5 : h = 10 : Exit Select
                        Case 4
                            'A4	8.27in x 11.69in
                            w = 8.27 : h = 11.69 : Exit Select
                        Case 5
                            '7.17in x 10.12in
                            w = 7.17 : h = 10.12 : Exit Select
                        Case 6
                            '5.83in x 8.27in
                            w = 5.83 : h = 8.27 : Exit Select
                        Case 7
                            'Ledger	17in x 22in
                            w = 17 : h = 22 : Exit Select
                    End Select


                ElseIf objfrmaddnewpg.grpPagesize.SelectedIndex = 1 Then
                    ' Custom values are treated as inches too, because they are scaled by 72 below
                    ' just like the presets.
                    w = objfrmaddnewpg.spnwd.EditValue
                    h = objfrmaddnewpg.spnht.EditValue
                End If
                ' The page is inserted at CurrentPage, and the size is then applied to whichever
                ' page is current after the insert.
                AxVSPDFEdit1.insertPage(AxVSPDFEdit1.CurrentPage, False)
                ' Uses 72 points per inch, so A4 becomes 8.27 * 72 = 595.44 by 11.69 * 72 = 841.68
                ' points.
                AxVSPDFEdit1.setPageSize(AxVSPDFEdit1.CurrentPage, w * 72.0, h * 72.0)
                bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " DELETE OBJECTS "
    ''' <summary>
    ''' Clears the editor's selection and hides the property panel at once.
    ''' </summary>
    Private Sub btndeleteobj_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btndeleteobj.ItemClick, tbtndeleteobj.ItemClick, popupDelete.ItemClick


        Try
            Me.AxVSPDFEdit1.ClearSelection()
            Me.dcpnlProperty.HideImmediately()

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region " TOOLBAR "

#Region " PANING "
    Private Sub btnpaning_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnpaning.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.VSPDFViewerHand
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " PROPERTIES OF ANNOTATION/OBJECT"
    ''' <summary>
    ''' Shows the property panel for the selected object, or file properties when nothing is
    ''' selected.
    ''' </summary>
    Private Sub btnProp_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprop1.ItemClick, popupProp.ItemClick, btnObjProp.ItemClick

        Try

            ' With no selection, file properties are loaded and the panel is left in auto-hide
            ' mode.
            If AxVSPDFEdit1.getSelectionObject() Is Nothing Then
                FillFileProperties(False)
                Me.dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                Return
            Else
                ' The type test uses the objpdf field, not the object just returned by
                ' getSelectionObject. Listed types fall through to show the panel, and any other
                ' type returns without showing it.
                If TypeOf objpdf Is IVSPDFTextObj Then
                ElseIf TypeOf objpdf Is IVSPDFRectangleObj Then
                ElseIf TypeOf objpdf Is IVSPDFEllipseObj Then
                ElseIf TypeOf objpdf Is IVSPDFHighlightAnnotationObj Then
                ElseIf TypeOf objpdf Is IVSPDFTextAnnotationObj Then
                ElseIf TypeOf objpdf Is IVSPDFEllipseObj Then
                ElseIf TypeOf objpdf Is IVSPDFImageObj Then
                ElseIf TypeOf objpdf Is IVSPDFStampAnnotationObj Then
                ElseIf TypeOf objpdf Is IVSPDFPathObj Then
                Else
                    Return
                End If

                ' An auto-hidden panel is switched to Visible and straight back to AutoHide, so it
                ' passes through the visible state but keeps its auto-hide docking.
                If Me.dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    Me.dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                    Me.dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                Else
                    Me.dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                End If

            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " BAR STATIC ITEM "

    ''' <summary>
    ''' Clears blnNavigation when the page-number editor in the status bar is about to open.
    ''' </summary>
    Private Sub bstStPageno_ShowingEditor(sender As System.Object, e As DevExpress.XtraBars.ItemCancelEventArgs) Handles bstStPageno.ShowingEditor
        Try
            blnNavigation = False

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Saves the current viewer page as an image, in the format chosen by the file extension.
    ''' </summary>
    Private Sub btnexprtJPG_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnexprtJPG.ItemClick, tbtnExportJpg.ItemClick
        Dim sfldjpg As SaveFileDialog
        Dim filename As System.Drawing.Bitmap
        Dim extens As Drawing.Imaging.ImageFormat
        Try
            sfldjpg = New SaveFileDialog


            sfldjpg.Filter = "JPEG Files(*.jpg)|*.jpg|Bitmap(*.bmp)|*.bmp|Png Files(*.png)|*.png|Icon Files(*.ico)|*.ico|Gif Files(*.gif)|*.gif|Tiff Files(*.tiff)|*.tiff"
            sfldjpg.DefaultExt = "Jpg"
            If sfldjpg.ShowDialog = Windows.Forms.DialogResult.OK Then


                ' The extension is upper-cased with the Cl_En culture, so ".jpg" and ".JPG" both
                ' match. Names ending in ".jpeg" or ".tif" fall through to the JPEG default.
                Dim fileExt As String = Path.GetExtension(sfldjpg.FileName).ToUpper(Cl_En)
                If fileExt = ".JPG" Then
                    extens = System.Drawing.Imaging.ImageFormat.Jpeg
                ElseIf fileExt = ".PNG" Then
                    extens = System.Drawing.Imaging.ImageFormat.Png

                ElseIf fileExt = ".ICO" Then
                    extens = System.Drawing.Imaging.ImageFormat.Icon

                ElseIf fileExt = ".GIF" Then
                    extens = System.Drawing.Imaging.ImageFormat.Gif
                ElseIf fileExt = ".BMP" Then
                    extens = System.Drawing.Imaging.ImageFormat.Bmp
                ElseIf fileExt = ".TIFF" Then
                    extens = System.Drawing.Imaging.ImageFormat.Tiff
                Else
                    extens = System.Drawing.Imaging.ImageFormat.Jpeg
                End If

                ' The page is rendered to a fixed bitmap file in a subfolder of the temp
                ' directory, then reloaded and converted. Each export overwrites that bitmap.
                If Not Directory.Exists(Path.GetTempPath & "\Melranex") Then
                    Directory.CreateDirectory(Path.GetTempPath & "\Melranex")
                    Application.DoEvents()
                End If
                AxVSPDFEdit1.savePageAsBitmap(Path.GetTempPath & "\Melranex\PDFExp.bmp")
                Application.DoEvents()
                filename = New Drawing.Bitmap(Path.GetTempPath & "\Melranex\PDFExp.bmp")
                ' Icons are written through saveAsIcon rather than Bitmap.Save.
                If fileExt = ".ICO" Then
                    saveAsIcon(filename, sfldjpg.FileName)
                Else
                    filename.Save(sfldjpg.FileName, extens)
                End If
                Application.DoEvents()
                ' A Bitmap opened from a file keeps that file locked until it is disposed.
                ' Disposing it here lets the next export overwrite the temporary bitmap.
                filename.Dispose()
            End If
            sfldjpg.Dispose()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Check-in is refused with A358 when CanCheckIn returns False. Otherwise IsOpenFromExplorer
    ''' decides between CheckInFromPDF and CheckInForTask.
    ''' </summary>
    Private Sub tbtnCheckin_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCheck_In.ItemClick, tbtnCheck_In.ItemClick
        Try
            If CanCheckIn() = False Then
                XtraMessageBox.Show(MainModule.Message("A358"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                If IsOpenFromExplorer = True Then
                    CheckInFromPDF()
                Else
                    CheckInForTask()
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
