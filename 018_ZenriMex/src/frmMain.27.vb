' Handles the main form's drop zone, the shared-space toolbar command, tree filtering, PDF version
' creation and document viewing. A drop collects dropped files, or Outlook items and attachments
' saved to dropLocation, into one path list, fills a frmAddFileFolder import dialog with it and
' shows the dialog, then passes every Outlook entry id that has a match in
' mailEntryIdPathCollection to FindMail. CreatePDFVersion loads a file's stored bytes, converts
' them to PDF in memory and stores the result as a new version through the IMPORTNEWFILEVERSION
' procedure; both grid menu items and workflow callers use it. The FilterNode handler shows or
' hides explorer nodes from the htLeftPanelNode flags and keeps the drop zone's visibility in step
' with the Documents panel.
Imports System.IO

Imports DevExpress.DataAccess.Native.Sql
Imports DevExpress.LookAndFeel
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraTreeList.Columns

Imports MelraNexApp.ViewProperty
Imports DVCommon.ModMain

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub pnldropzone_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pnldropzone.DragDrop
        Try
            ' Makes sure the drop folder exists before any attachment stream is written into it;
            ' the call does nothing if the folder is already there.
            Directory.CreateDirectory(dropLocation)
            Dim arrFileFolderPath As New ArrayList()
            ' Filled by the Outlook helpers with one entry per mail, keyed by entry id; each value
            ' holds two parts joined by "♠", and after the import dialog closes both parts go to
            ' FindMail.
            Dim ohEmailEntryPath As New Hashtable()
            Dim blnStreamExists As Boolean = False
            Dim blnIsTemp As Boolean = False
            ' Plain files, such as those dragged from Explorer, arrive as a FileDrop string array;
            ' the panel's look is reset the same way DragLeave resets it.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                CType(sender, PanelControl).LookAndFeel.Style = LookAndFeelStyle.Skin
                CType(sender, PanelControl).LookAndFeel.UseDefaultLookAndFeel = True
                CType(sender, PanelControl).BorderStyle = BorderStyles.Default
                Dim myFiles() As String = Nothing
                myFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
                For Each strFile In myFiles
                    arrFileFolderPath.Add(strFile)
                Next
            ElseIf e.Data.GetDataPresent("FileGroupDescriptorW") Then
                If e.Data.GetDataPresent("FileContents") Then
                    ' A non-null stream means the content itself was dropped, as with an
                    ' attachment; it is saved to disk so the import code can treat it as an
                    ' ordinary file path.
                    Dim stream As Stream = e.Data.GetData("FileContents", True)
                    If stream IsNot Nothing Then
                        ' Define file save location
                        Dim fileName As String = System.IO.Path.GetFileName(GetFileNameFromDescriptorW(e.Data))
                        Dim filePath As String = System.IO.Path.Combine(dropLocation, fileName)
                        Using fileStream As New FileStream(filePath, FileMode.Create)
                            stream.CopyTo(fileStream)
                            ' Lets the UI process pending messages while the copied file is still
                            ' being written.
                            Application.DoEvents()
                            arrFileFolderPath.Add(filePath)
                        End Using
                        ReadEntryIdStoreIdForOutlookAttachments(arrFileFolderPath, ohEmailEntryPath)
                        ' Marks the drop as attachment content, so the later save-mode question is
                        ' skipped and blnIsTemp stays True.
                        blnStreamExists = True
                        blnIsTemp = True
                    Else
                        ' With no content stream, the dragged Outlook items are read through
                        ' ReadOutlookItems, which fills both the path list and the entry-id table.
                        ReadOutlookItems(arrFileFolderPath, ohEmailEntryPath)
                    End If
                End If
            End If
            ' If nothing usable was dropped, no import dialog is built and no mail is saved.
            If arrFileFolderPath.Count > 0 Then
                frmImport = New frmAddFileFolder("", False)
                ' Filing option index 1 is chosen and then locked, so a dropped import cannot
                ' switch to the other option.
                frmImport.rdgFiling.SelectedIndex = 1
                frmImport.rdgFiling.Enabled = False
                frmImport.GetSection()
                ' Takes the position of the last backslash in the first collected path before
                ' sorting, e.g. "C:\Drop\a.msg" gives 7; the import dialog keeps this value as
                ' intFolderPathLength.
                frmImport.intFolderPathLength = arrFileFolderPath.Item(0).ToString.LastIndexOf("\")
                WaitDialogFrm(My.Resources.App_BuildingFileList_Data, Nothing)
                WaitCursor()
                ' Sorting before AddFileFolder fixes the order in which entries reach the import
                ' tree.
                arrFileFolderPath.Sort()
                frmImport.AddFileFolder(arrFileFolderPath, Nothing)
                ' Profile properties and workflow are applied only when the import dialog already
                ' has a profile selected.
                If frmImport.PropProf.lkpProfile.EditValue IsNot Nothing Then
                    frmImport.AddProfPro(False)
                    frmImport.FillWF()
                End If
                WaitDialogFormClose(False)
                DefaultCursorSB()
                ' The full list is also kept in arrImpFilesFolders on the dialog, after the tree
                ' has been built from it.
                frmImport.arrImpFilesFolders.AddRange(arrFileFolderPath)
                blnActivate = True
                objMain.Activate()
                ' The save mode is set only for Outlook item drops whose import tree has content;
                ' the user setting decides whether blnIsTemp is True (email and attachments) or
                ' False (attachment only).
                If blnStreamExists = False And frmImport.trvAdd.Nodes.Count > 0 Then
                    If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.tpoutlookdefaultemailsavemode, Nothing) = MelranexBL.MelranexUserSettings.UserSettings.OutlookDefaultEmailSaveModeList.SaveEmailAndAttachment Then
                        blnIsTemp = True
                    ElseIf objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.tpoutlookdefaultemailsavemode, Nothing) = MelranexBL.MelranexUserSettings.UserSettings.OutlookDefaultEmailSaveModeList.SaveAttachmentOnly Then
                        blnIsTemp = False
                    ElseIf objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.tpoutlookdefaultemailsavemode, Nothing) = MelranexBL.MelranexUserSettings.UserSettings.OutlookDefaultEmailSaveModeList.AskEverytime Then
                        ' With "ask every time", option 0 gives True and option 1 gives False;
                        ' closing the dialog any other way falls back to True.
                        Dim f As New frmSaveModeDecision
                        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            If f.rdgSaveModeOptions.SelectedIndex = 0 Then
                                blnIsTemp = True
                            ElseIf f.rdgSaveModeOptions.SelectedIndex = 1 Then
                                blnIsTemp = False
                            End If
                        Else
                            blnIsTemp = True
                        End If
                        f.Close()
                        f.Dispose()
                    End If

                End If

                ' An empty import tree means there is nothing to file, so the dialog is not shown.
                If frmImport.trvAdd.Nodes.Count > 0 Then
                    frmImport.ShowDialog(objMain)
                End If

                ' Only entry ids that also appear in mailEntryIdPathCollection are processed; the
                ' stored value "a♠b" is split so that "a" and "b" become FindMail's second and
                ' third arguments, and the value from mailEntryIdPathCollection becomes its
                ' fourth.
                For Each strEntryId As String In ohEmailEntryPath.Keys
                    If mailEntryIdPathCollection.ContainsKey(strEntryId) Then
                        FindMail(blnIsTemp, ohEmailEntryPath(strEntryId).ToString().Split("♠")(0), ohEmailEntryPath(strEntryId).ToString().Split("♠")(1), mailEntryIdPathCollection(strEntryId))

                    End If

                Next
                ' Resets the flags, the dialog and both shared collections so the next drop starts
                ' empty, then refreshes the focused explorer node to show the new items.
                blnActivate = False
                frmImport.blnEmail = False
                frmImport.Dispose()
                mailEntryIdPathCollection.Clear()
                ohEmailEntryPath.Clear()
                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Restores the default skin and border when the drag leaves the panel without a drop.
    ''' </summary>
    Private Sub pnldropzone_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pnldropzone.DragLeave
        Try
            CType(sender, PanelControl).LookAndFeel.Style = LookAndFeelStyle.Skin
            CType(sender, PanelControl).LookAndFeel.UseDefaultLookAndFeel = True
            CType(sender, PanelControl).BorderStyle = BorderStyles.Default
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#Region "Tool Bar Button Events"

    Private Sub tbtnSharedSpaceTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSharedSpaceTree.ItemClick
        Try
            ' The PATH column of the focused node ends with the file or folder id, so GetFileName
            ' on the next line extracts it.
            Dim strFileFolderID As String = trvExplorer.FocusedNode(trvExplorer.Columns("PATH")).ToString()
            strFileFolderID = System.IO.Path.GetFileName(strFileFolderID)

            ' Access requires admin rights, the CHANGESECURITY right on the item, or ownership as
            ' returned by the database function GET_OWNER.
            If ISADMIN = True OrElse FileFolderRight(strFileFolderID, MainModule.RIGHT.CHANGESECURITY, strUserId) = True OrElse objDB.cmdExecuteScalar("SELECT DBO.GET_OWNER('" + strFileFolderID.Replace("'", "''") + "')", False) = strUserId Then
                Dim shsp As String = objDB.cmdExecuteScalar("SELECT SHAREDSPACEID FROM SHARED_SPACE WHERE FILEFOLDERID='" + strFileFolderID.Replace("'", "''") + "'", False).ToString
                ' An id starting with "SS" means a shared space already exists for this item, so
                ' the dialog opens in edit mode; otherwise a new one is created with the item id
                ' followed by "♠" as its seed.
                If shsp.ToString().StartsWith("SS") = True Then
                    Dim frm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.EditMode, "", shsp)
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FillTabPage()
                    End If
                Else
                    Dim frm As New frmSharedSpace(frmSharedSpace.SharedSpaceSaveMode.NewMode, strFileFolderID + "♠", "")
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FillTabPage()
                    End If
                End If

            Else
                ' Message A49 is shown when none of the three access conditions holds.
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Each branch sets e.Handled so the tree keeps the visibility set here instead of its default
    ''' filtering; nodes under an unlisted root tag are left to the default.
    ''' </summary>
    Private Sub trvExplorer_FilterNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FilterNodeEventArgs) Handles trvExplorer.FilterNode
        Try
            If e.Node.RootNode.Tag = "WORKFLOW" Then
                ' With the Workflow panel off, every node under the workflow root is hidden.
                If htLeftPanelNode("Workflow") = False Then
                    e.Node.Visible = False
                Else

                    ' WFLOWATM and WFLOWPBM always show while Workflow is on, and WFLOWMW shows
                    ' only for a workflow manager watcher.
                    If e.Node.Tag = "WFLOWATM" Or e.Node.Tag = "WFLOWPBM" Or e.Node.Tag = "WFLOWMW" Then
                        If e.Node.Tag = "WFLOWMW" Then
                            e.Node.Visible = IsWorkflowManagerWatcher
                        Else
                            e.Node.Visible = True
                        End If
                    ElseIf htLeftPanelNode("Workflow") = True And htLeftPanelNode("My Workspace") = False And htLeftPanelNode("Shared Space") = False And htLeftPanelNode("Documents") = False Then
                        e.Node.Visible = False
                    Else
                        e.Node.Visible = True
                    End If

                End If

                e.Handled = True
            ElseIf e.Node.RootNode.Tag = "DV" Then
                e.Node.Visible = htLeftPanelNode("Documents")

                ' The drop zone is tied to the Documents panel: hidden when it is off, otherwise
                ' shown as IsDropZoneVisible says.
                If htLeftPanelNode("Documents") = False Then
                    pnldropzone.Visible = False
                Else
                    pnldropzone.Visible = IsDropZoneVisible
                End If

                e.Handled = True
            ElseIf e.Node.RootNode.Tag = "MW" Then
                e.Node.Visible = htLeftPanelNode("My Workspace")
                e.Handled = True
            ElseIf e.Node.RootNode.Tag = "SHAREDSPACE" Then
                e.Node.Visible = htLeftPanelNode("Shared Space")

                e.Handled = True
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds seven stored-procedure parameters as parallel lists, where the same index in every
    ''' list describes one parameter: source id, user, PDF name, PDF bytes, thumbnail, page count
    ''' and version note.
    ''' </summary>
    Public Sub CreatePDFVersion(ByVal CallFrom As ConvertPDFModule, ByVal FileName As String, ByVal FileID As String, ByVal SEID As String, ByVal OWNERID As String)
        Try
            ' Only ids with the "FL" prefix are processed; any other id returns without a message.
            If FileID.StartsWith("FL") Then
                If IsFileFolderDeleted(FileID) Then
                    ' Workflow callers skip the CREATEVERSION right check; the main listing needs
                    ' that right on the file.
                    If CallFrom = ConvertPDFModule.WorkflowListing Or CallFrom = ConvertPDFModule.WorkflowDigitallySign Or FileFolderRight(SEID, OWNERID, MainModule.RIGHT.CREATEVERSION, FileID, Nothing) = True Then
                        Dim strParamName As New ArrayList()
                        Dim strParamValue As New ArrayList()
                        Dim intParamType As New ArrayList()
                        Dim intParamDirection As New ArrayList()
                        Dim strParamDataType As New ArrayList()
                        Dim strParamSize As New ArrayList()
                        strParamName.Add("SRCFILEID")
                        strParamValue.Add(FileID)
                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.Char))
                        strParamSize.Add((10))
                        strParamName.Add("CURRENTUSER")
                        strParamValue.Add(strUserId)
                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.Char))
                        strParamSize.Add((6))
                        ' The new version keeps the base name with a .pdf extension, e.g.
                        ' "Report.docx" becomes "Report.pdf".
                        Dim strName As String = System.IO.Path.GetFileNameWithoutExtension(FileName) + ".pdf"
                        strParamName.Add("SAVEASEXTNAME")
                        strParamValue.Add(strName)
                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.NVarChar))
                        strParamSize.Add((255))

                        Dim mthumb() As Byte
                        Dim pgcount As Integer = 0
                        ' The upper-cased extension selects the converter: rich-text formats,
                        ' spreadsheet formats or images; for any other viewer type ms2 stays
                        ' empty.
                        Dim typeOfViewer As DVCommon.ModMain.ViewerType = DVCommon.ModMain.CanOpenbyDevExpress(System.IO.Path.GetExtension(FileName).ToUpper(Cl_En))
                        Dim ms2 As MemoryStream = New MemoryStream()
                        Dim memoryStream As MemoryStream = New MemoryStream()
                        ' The current document bytes are copied into a stream and rewound so each
                        ' loader reads from the start.
                        Dim BA() As Byte = objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID='" & FileID.Replace("'", "''") & "'", False)
                        memoryStream.Write(BA, 0, BA.Length)
                        memoryStream.Seek(0, SeekOrigin.Begin)
                        If typeOfViewer = ViewerType.Office Then
                            Dim server As DevExpress.XtraRichEdit.RichEditDocumentServer = New RichEditDocumentServer()
                            Select Case System.IO.Path.GetExtension(FileName).ToUpper(Cl_En)
                                Case ".RTF"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
                                Case ".DOC"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.Doc)
                                Case ".DOCX", ".DOCM"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.OpenXml)
                                Case ".MHT"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.Mht)
                                Case ".HTML", ".HTM"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.Html)
                                Case ".ODT"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.OpenDocument)
                                Case ".EPUB"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.ePub)
                                ' Text-like extensions are all loaded as plain text before export.
                                Case ".TXT", ".LOG", ".INI", ".SQL", ".CONFIG", ".XML"
                                    server.LoadDocument(memoryStream, DevExpress.XtraRichEdit.DocumentFormat.PlainText)
                            End Select
                            server.ExportToPdf(ms2)
                            server.Dispose()
                        ElseIf typeOfViewer = ViewerType.Spreadsheet Then
                            Dim workbook As DevExpress.Spreadsheet.Workbook = New Workbook()
                            Select Case System.IO.Path.GetExtension(FileName).ToUpper(Cl_En)
                                Case ".XLS"
                                    workbook.LoadDocument(memoryStream, DevExpress.Spreadsheet.DocumentFormat.Xls)
                                Case ".XLSX"
                                    workbook.LoadDocument(memoryStream, DevExpress.Spreadsheet.DocumentFormat.OpenXml)
                                Case ".XLSM"
                                    workbook.LoadDocument(memoryStream, DevExpress.Spreadsheet.DocumentFormat.Xlsm)
                                Case ".CSV"
                                    workbook.LoadDocument(memoryStream, DevExpress.Spreadsheet.DocumentFormat.Csv)
                            End Select
                            workbook.ExportToPdf(ms2)
                            workbook.Dispose()
                        ElseIf typeOfViewer = ViewerType.OtherImages Then
                            Dim imageHandler As GdPicture10.GdPictureImaging = New GdPicture10.GdPictureImaging()
                            ' The image is loaded into GdPicture, saved into ms2 as a PDF and then
                            ' released by its id.
                            Dim imageId As Integer = imageHandler.CreateGdPictureImageFromStream(memoryStream)
                            imageHandler.SaveAsPDF(imageId, ms2, False, "", "", "", "", "Melranex")
                            imageHandler.ReleaseGdPictureImage(imageId)
                        End If
                        memoryStream.Close()
                        ' The thumbnail is built from the generated PDF; pgcount starts at 0, is
                        ' passed in, and its value afterwards is sent as PGCOUNT.
                        mthumb = createthumbnailDevexpressFileStream(ms2, WT, HT, pgcount, 1)
                        strParamName.Add("SAVEASDOCUMENT")
                        ms2.Seek(0, SeekOrigin.Begin)
                        strParamValue.Add((ms2.ToArray()))
                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.VarBinary))

                        Dim strParamSizeLength As Int64 = 0
                        ' The PDF length becomes the VarBinary size, e.g. a 48,000-byte PDF gives
                        ' a size of 48000.
                        If (ms2.ToArray() IsNot Nothing) Then
                            strParamSizeLength = ms2.ToArray().Length
                        End If
                        strParamSize.Add(strParamSizeLength)
                        ms2.Close()
                        strParamName.Add("THUMB")
                        ' A missing thumbnail is stored as DBNull with size 0.
                        If (mthumb IsNot Nothing AndAlso Not mthumb Is System.DBNull.Value) Then
                            strParamValue.Add(mthumb)
                        Else
                            strParamValue.Add(System.DBNull.Value)
                        End If
                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.VarBinary))

                        Dim dblParamSizeThumb As Double = 0
                        If (mthumb IsNot Nothing AndAlso Not mthumb Is System.DBNull.Value) Then
                            dblParamSizeThumb = mthumb.Length
                        End If
                        strParamSize.Add(dblParamSizeThumb)
                        strParamName.Add("PGCOUNT")
                        strParamValue.Add((pgcount))
                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.Int))
                        strParamSize.Add((4))

                        strParamName.Add("VERNOTE")
                        ' The version note records which caller created the PDF.
                        Select Case CallFrom
                            Case ConvertPDFModule.MainListing
                                strParamValue.Add("Converted To PDF")
                            Case ConvertPDFModule.WorkflowListing
                                strParamValue.Add("Automatic converted to PDF by Workflow process")
                            Case ConvertPDFModule.WorkflowDigitallySign
                                strParamValue.Add("Automatic converted to PDF for Digital Signature by Workflow process")
                        End Select

                        intParamType.Add((1))
                        strParamDataType.Add((SqlDbType.NVarChar))
                        strParamSize.Add((255))
                        objDB.storeProcedureNonQuery("IMPORTNEWFILEVERSION", strParamName, strParamValue, intParamType, intParamDirection, strParamDataType, strParamSize)

                        strParamName = Nothing
                        strParamValue = Nothing
                        intParamType = Nothing
                        intParamDirection = Nothing
                        strParamDataType = Nothing
                        strParamSize = Nothing

                        ' Only the main listing refreshes the grid, refocuses the converted file's
                        ' row and selects it.
                        If CallFrom = ConvertPDFModule.MainListing Then
                            mnuRefresh_ItemClick(Nothing, Nothing)
                            gvActiveView.FocusedRowHandle = gvActiveView.LocateByValue("ID", FileID)

                            blnClickOnGrid = True
                            gvActiveView.SelectRow(gvActiveView.FocusedRowHandle)

                        End If
                    Else
                        ' Message A49 is shown only to main-listing users; workflow calls fail
                        ' silently.
                        If CallFrom = ConvertPDFModule.MainListing Then
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    End If
                Else
                    ' When IsFileFolderDeleted returns False, main-listing users get message A65
                    ' and no version is created.
                    If CallFrom = ConvertPDFModule.MainListing Then
                        XtraMessageBox.Show(Message("A65"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Both the PDF and TIFF menu items use this handler, converting the focused grid row's file
    ''' with the main-listing behaviour.
    ''' </summary>
    Private Sub popCreatePDFVersionGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCreatePDFVersionGrid.ItemClick, popmnuCnvrtTiff.ItemClick
        Try
            CreatePDFVersion(ConvertPDFModule.MainListing, gvActiveView.GetFocusedRowCellValue("NAME").ToString(), gvActiveView.GetFocusedRowCellValue("ID").ToString(), gvActiveView.GetFocusedRowCellValue("SEID").ToString(), gvActiveView.GetFocusedRowCellValue("OWNERID").ToString())

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miView.ItemClick
        Try
            WaitCursor()
            Dim fileId As String
            Dim strSql As String
            ' DOCIDS may list several ids separated by commas; the first 10 characters are taken
            ' as the first id, e.g. "FL00000001,FL00000002" gives "FL00000001".
            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("DOCIDS")).ToString().Contains(",") Then
                fileId = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("DOCIDS")).ToString().Substring(0, 10)
            Else
                fileId = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("DOCIDS")).ToString()
            End If

            If fileId.StartsWith("FL") Then
                ' GetPath returns segments separated by ">"; the second segment is a file path,
                ' and its directory is passed to FileOpenCommon.
                strSql = GetPath(fileId, "N").Split(">")(1)
                FileOpenCommon(fileId, System.IO.Path.GetDirectoryName(strSql), False, True)
            End If
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

End Class
