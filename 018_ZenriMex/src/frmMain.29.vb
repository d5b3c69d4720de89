' These frmMain handlers act on the selected document. They copy internal links to the clipboard,
' password-protect or watermark a PDF (as stored, or after converting the document to PDF), shrink
' a PDF's images and check it back in as a new version, and export a PDF to Word or Excel. Most of
' them resolve the selected row's ID through GetPath into a "text>file name" pair split on '>',
' check read rights on the last segment of the first part, download the file, then pass a local
' path to a dialog or to the PDFXEdit instances m_Inst and m_pxcInst. Each method wraps its work
' in a Try and logs exceptions.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain
Imports PDFXEdit

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds an ID-to-name table of what to link and lets SetDVRLTextToClipBoard turn it into one
    ''' string, with HTML before the '♠' separator and the plain-text URL after it. When the tree
    ''' was used (blnClickOnGrid False), the table holds only txtUnqID.Text mapped to the focused
    ''' node's first item; otherwise it holds every selected grid row. Returns False after logging
    ''' any exception.
    ''' </summary>
    Private Function CopyInternalLink() As Boolean
        Try
            Dim strfladrs As String
            Dim hshtbl As New Hashtable
            Dim TEXT As String, HTML As String, URL As String
            If Not blnClickOnGrid Then
                strfladrs = trvExplorer.FocusedNode.Item(0).ToString
                hshtbl.Add(txtUnqID.Text, strfladrs)
            Else
                Dim selectedRows() As Integer
                selectedRows = gvActiveView.GetSelectedRows()
                For Each rowHandle As Integer In selectedRows
                    ' Hashtable.Add throws on a repeated ID, so two selected rows sharing an ID
                    ' end in the Catch and the method returns False.
                    hshtbl.Add(gvActiveView.GetRowCellValue(rowHandle, gvActiveView.Columns("ID")).ToString, gvActiveView.GetRowCellValue(rowHandle, gvActiveView.Columns("NAME")).ToString)
                Next
            End If
            Dim result As String = SetDVRLTextToClipBoard(hshtbl, False)


            ' If the result holds no '♠', indexing part 1 on the next line throws and the method
            ' returns False without touching the clipboard.
            HTML = result.Split("♠"c)(0)
            URL = result.Split("♠"c)(1)


            ' Both formats go into one DataObject so a paste target can take the HTML link and
            ' fall back to the plain URL.
            Dim dataObj As New DataObject
            dataObj.SetData(DataFormats.Html, HTML)
            dataObj.SetData(DataFormats.Text, URL)
            ' True asks Windows to keep the data on the clipboard after this process exits.
            Clipboard.SetDataObject(dataObj, True)
            Return True
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Password-protects the first selected grid item as stored, so it expects that file to be a
    ''' PDF. It checks read rights, downloads the file to strDownloadPath and opens
    ''' frmPasswordProtectPDF on that local copy. A file that is already password-protected is
    ''' skipped silently.
    ''' </summary>
    Private Sub popmnuPswdProtectPDF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuPswdProtectPDF.ItemClick
        Const methodname As String = "popmnuPswdProtectPDF_ItemClick"
        Try
            Dim strfladrs As String  'path of the file
            Dim Arr() As String
            Dim strFileFoldrId As String
            Dim strFilePath As String
            ' With no selected row, GetSelectedRows(0) throws and the click only logs the error.
            strfladrs = MainModule.GetPath(Me.gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))("ID"), "N")
            ' The part before '>' ends with the item's ID, which FileFolderRight is given. The
            ' part after '>' is the stored file name.
            Arr = strfladrs.ToString.Split(">"c)
            strFileFoldrId = Arr(0)
            strFilePath = Arr(1)
            'for checking file rights
            If Not FileFolderRight(IO.Path.GetFileName(strFileFoldrId), MainModule.RIGHT.READ, strUserId) Then
                ' The same A49 message is used for every rights refusal in this file.
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Dim blnViewFile As Boolean = False
            Dim blncheckout As Boolean = False
            Dim blnpreviousmemorystream As System.IO.MemoryStream = Nothing
            'var to tell whether to view file after it has been downloaded or only download(save) the file 
            If MainModule.DownloadFile(strFilePath, IO.Path.GetFileName(strFileFoldrId), blnViewFile, blncheckout, blnpreviousmemorystream, False, False) Then
                ' Rebuilds where DownloadFile put the file: strDownloadPath "C:\dl" and file name
                ' "report.pdf" give "C:\dl\report.pdf".
                Dim strpath As String = strDownloadPath.ToString & "\" + Arr(1)

                Dim frmpswdprotectingpdf As frmPasswordProtectPDF = New frmPasswordProtectPDF(strpath)
                ' The protection check runs before the dialog is shown, so a protected PDF never
                ' opens the dialog and the form is disposed at once.
                If frmpswdprotectingpdf.IsPDFPasswordProtected Then
                    frmpswdprotectingpdf.Dispose()
                    Return
                End If
                ' Close is called only after OK. Dispose follows on every path that reaches the
                ' dialog.
                If frmpswdprotectingpdf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    frmpswdprotectingpdf.Close()
                End If
                frmpswdprotectingpdf.Dispose()

            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the same download-and-check flow as the password handler, but opens frmWatermarkPDF. A
    ''' PDF that is already password-protected is refused the same way.
    ''' </summary>
    Private Sub popmnuWatermarkPDF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuWatermarkPDF.ItemClick
        Const methodname As String = "popmnuWatermarkPDF_ItemClick"
        Try
            Dim strfladrs As String  'path of the file
            Dim Arr() As String
            Dim strFileFoldrId As String
            Dim strFilePath As String

            strfladrs = MainModule.GetPath(Me.gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))("ID"), "N")
            Arr = strfladrs.ToString.Split(">"c)
            strFileFoldrId = Arr(0)
            strFilePath = Arr(1)
            'for checking file rights
            If Not FileFolderRight(IO.Path.GetFileName(strFileFoldrId), MainModule.RIGHT.READ, strUserId) Then
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Dim blnViewFile As Boolean = False
            Dim blncheckout As Boolean = False
            Dim blnpreviousmemorystream As System.IO.MemoryStream = Nothing
            'var to tell whether to view file after it has been downloaded or only download(save) the file 
            If MainModule.DownloadFile(strFilePath, IO.Path.GetFileName(strFileFoldrId), blnViewFile, blncheckout, blnpreviousmemorystream, False, False) Then
                ' Same local path rule: strDownloadPath, a backslash, then the stored file name.
                Dim strpath As String = strDownloadPath.ToString & "\" + Arr(1)
                Dim frmpswdprotectingpdf As frmWatermarkPDF = New frmWatermarkPDF(strpath)
                If frmpswdprotectingpdf.IsPDFPasswordProtected Then
                    frmpswdprotectingpdf.Dispose()
                    Return
                End If
                If frmpswdprotectingpdf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    frmpswdprotectingpdf.Close()
                End If
                frmpswdprotectingpdf.Dispose()


            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Password-protects a PDF made from the selected document, which need not be a PDF. The
    ''' document is downloaded into memory, converted by ConvertToPDFDocument to a .pdf under the
    ''' user's configured file path, and that new file is handed to frmPasswordProtectPDF. The
    ''' stored document itself is not changed.
    ''' </summary>
    Private Sub popCnvrtPDFPswdprotect_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCnvrtPDFPswdprotect.ItemClick
        Const methodname As String = "popCnvrtPDFPswdprotect_ItemClick"
        Try

            Dim Arr() As String
            Dim strFileFoldrId As String

            Arr = MainModule.GetPath(Me.gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))("ID"), "N").Split(">"c)
            strFileFoldrId = Arr(0)

            'for checking file rights
            If Not FileFolderRight(IO.Path.GetFileName(strFileFoldrId), MainModule.RIGHT.READ, strUserId) Then
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '*** Convert Document to PDF Starts
            Dim ConverterToPDFType As New DVCommon.ModMain.ViewerType
            Dim openType As String

            ' The upper-cased extension, in the Cl_En culture, picks the converter: "Budget.docx"
            ' yields ".DOCX" both here and as openType.
            ConverterToPDFType = DVCommon.ModMain.CanOpenbyDevExpress(System.IO.Path.GetExtension(Arr(1)).ToUpper(Cl_En))
            openType = System.IO.Path.GetExtension(Arr(1)).ToUpper(Cl_En)
            ' The output name keeps the base name and swaps the extension, so "Budget.docx"
            ' becomes "Budget.pdf" in the configured folder after ExpandUserFolder resolves it.
            Dim strPDFPath As String = ExpandUserFolder(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.FilePath, Nothing) + "Docsvault\") + System.IO.Path.GetFileNameWithoutExtension(Arr(1)) + ".pdf"
            Dim memstreamObj As New System.IO.MemoryStream
            ' The caller supplies the MemoryStream here, so the downloaded bytes reach
            ' ConvertToPDFDocument from memory.
            If DownloadFile(Arr(1), IO.Path.GetFileName(strFileFoldrId), False, False, memstreamObj, False, False) Then
                ConvertToPDFDocument(ConverterToPDFType, openType, String.Empty, strPDFPath, memstreamObj, Nothing)

                Dim frmpswdprotectingpdf As frmPasswordProtectPDF = New frmPasswordProtectPDF(strPDFPath)

                If frmpswdprotectingpdf.IsPDFPasswordProtected Then
                    frmpswdprotectingpdf.Dispose()
                    Return
                End If
                If frmpswdprotectingpdf.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    frmpswdprotectingpdf.Close()
                End If
                frmpswdprotectingpdf.Dispose()

            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Converts the selected document to PDF like the convert-and-protect handler, then opens
    ''' frmWatermarkPDF on the result. The dialog result is not checked, and the form is disposed
    ''' either way.
    ''' </summary>
    Private Sub popCnvrtPDFWatermark_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCnvrtPDFWatermark.ItemClick
        Const methodname As String = "popCnvrtPDFWatermark_ItemClick"
        Try

            Dim Arr() As String
            Dim strFileFoldrId As String

            Arr = GetPath(Me.gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))("ID"), "N").Split(">"c)
            strFileFoldrId = Arr(0)

            'for checking file rights
            If Not FileFolderRight(IO.Path.GetFileName(strFileFoldrId), MainModule.RIGHT.READ, strUserId) Then
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            '*** Convert Document to PDF Starts
            Dim ConverterToPDFType As New ViewerType
            Dim openType As String
            ConverterToPDFType = CanOpenbyDevExpress(System.IO.Path.GetExtension(Arr(1)).ToUpper(Cl_En))
            openType = System.IO.Path.GetExtension(Arr(1)).ToUpper(Cl_En)
            Dim strPDFPath As String = ExpandUserFolder(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.FilePath, Nothing) + "Docsvault\") + System.IO.Path.GetFileNameWithoutExtension(Arr(1)) + ".pdf"
            Dim memstreamObj As New System.IO.MemoryStream
            If DownloadFile(Arr(1), IO.Path.GetFileName(strFileFoldrId), False, False, memstreamObj, False, False) Then
                ConvertToPDFDocument(ConverterToPDFType, openType, String.Empty, strPDFPath, memstreamObj, Nothing)


                Dim frmpswdwatermarkingpdf As frmWatermarkPDF = New frmWatermarkPDF(strPDFPath)

                If frmpswdwatermarkingpdf.IsPDFPasswordProtected() Then
                    frmpswdwatermarkingpdf.Dispose()
                    Return
                End If
                frmpswdwatermarkingpdf.ShowDialog()
                frmpswdwatermarkingpdf.Dispose()

            End If

        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shrinks the focused PDF and stores the result as a new version. It checks the file out,
    ''' optimizes the checked-out copy in place, then checks that copy in with the note "Size
    ''' Optimized". If the check-in does not happen, the checkout is undone so the file is not left
    ''' checked out.
    ''' </summary>
    Private Sub popmnuOptimizeSize_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popmnuOptimizeSize.ItemClick
        Const methodname As String = "popmnuOptimizeSize_ItemClick"
        Try

            Dim strseleted As String
            strseleted = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            ' Only IDs starting with "FL" go further. An ID shorter than two characters makes
            ' Substring throw, which is logged.
            If strseleted.Substring(0, 2) = "FL" Then
                Dim strfladrs As String
                strfladrs = GetPath(strseleted, "N")
                ' GetPath signals a failed lookup with the literal string "False", not with
                ' Nothing.
                If strfladrs <> "False" Then
                    'split path to get file Id and path               


                    Dim strpath As String
                    Dim strFileFoldrId As String
                    Dim Arr() As String = strfladrs.Split(">"c)
                    strpath = Arr(0)
                    ' Takes the last folder segment of the path before '>': "A\B\FD7\FL9" gives
                    ' "FD7".
                    strFileFoldrId = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(Arr(0)))
                    Dim strfilename As String = Arr(1)

                    ' The test is case-insensitive, so "scan.Pdf" passes. Any other file ends the
                    ' click without a message.
                    If Not strfilename.ToUpper(Cl_En).EndsWith(".PDF") Then
                        Exit Sub
                    End If

                    If clsFile.CheckOut(True) Then

                        ' The work continues only when the shared flag blnCheckoutScan is True
                        ' after the checkout.
                        If blnCheckoutScan = True Then
                            ' The file name of the PATH cell is used below as the ID for
                            ' existence, checkout, GetPath and the FILEID lookup.
                            Dim strfilefolderpath As String = Me.gvActiveView.GetRowCellValue(Me.gvActiveView.FocusedRowHandle, "PATH")
                            ' The copy the check-out made, which the check-in below reads back.
                            strfladrs_pdf = CheckedOutFilePath(strseleted)

                            ' The wait dialog stays up through optimization and check-in and is
                            ' closed on the normal paths and in the Catch.
                            WaitDialogFrm(Nothing, Nothing)
                            ' PDFOptimize undoes the checkout itself when it fails, so this branch
                            ' only closes the wait dialog.
                            If PDFOptimize(strfladrs_pdf, m_Inst, m_pxcInst) Then


                                Dim Filename As String = System.IO.Path.GetFileName(strfilefolderpath)

                                'Create Version 
                                blnCreateVersion = True
                                Dim objCheckIn As New CLSCHECKINCHECKOUT(True, "", "")
                                Dim objfrmcheckin As New frmCheckin_new(Filename, frmCheckin_new.OpenMode.Append, "", "")
                                objCheckIn.SETCHECKINPARAMETER(blnCreateVersion, True, False, False)
                                ' The columns give the row shape CHECKIN reads. Only ID, NAME,
                                ' SIZE and LINKTO get real values; the rest are DBNull.
                                Dim aa As New DataTable
                                aa.Columns.Add(New DataColumn("ID"))
                                aa.Columns.Add(New DataColumn("NAME"))
                                aa.Columns.Add(New DataColumn("SIZE"))
                                aa.Columns.Add(New DataColumn("LINKTO"))
                                aa.Columns.Add("NOTES")
                                aa.Columns.Add("SECTIONID")
                                aa.Columns.Add("FLAGID")
                                aa.Columns.Add("WFID")
                                aa.Columns.Add("NOTIFYOWNER", Type.GetType("System.Boolean"))
                                aa.Columns.Add("NOTIFYUSER", Type.GetType("System.Boolean"))
                                aa.Columns.Add("NOTIFYUSERLIST", Type.GetType("System.String"))
                                Dim blnCheckedIn As Boolean = False
                                ' Check-in is tried only for an item that exists and is still
                                ' checked out. Otherwise blnCheckedIn stays False and the checkout
                                ' is undone.
                                If IsFileFolderExist(Filename) AndAlso IsCheckOut(Filename) Then
                                    'Rights to be checked here - create ver
                                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) OrElse FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then
                                        ' With blnCreateVersion already True here, this refusal
                                        ' can only show if that flag is False when this line runs.
                                        If Not FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) And Not blnCreateVersion Then
                                            XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            Exit Sub
                                        End If
                                        Dim strOrigtinalPath As String = GetPath(Filename, "N")
                                        Dim dr As DataRow = aa.NewRow
                                        dr("ID") = Filename
                                        dr("NAME") = System.IO.Path.GetFileName(strfladrs_pdf)
                                        ' Single quotes in the ID are doubled for the SQL literal,
                                        ' so "FL'1" is sent as 'FL''1'.
                                        dr("SIZE") = objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID='" + Filename.Replace("'", "''") + "'", False)
                                        dr("LINKTO") = Filename
                                        dr("NOTES") = DBNull.Value
                                        dr("SECTIONID") = DBNull.Value
                                        dr("FLAGID") = DBNull.Value
                                        dr("WFID") = DBNull.Value
                                        dr("NOTIFYOWNER") = DBNull.Value
                                        dr("NOTIFYUSER") = DBNull.Value
                                        dr("NOTIFYUSERLIST") = DBNull.Value
                                        ' The shared strVersionNote is set before CHECKIN runs.
                                        strVersionNote = "Size Optimized"
                                        If objCheckIn.CHECKIN(dr, False, -1, False, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal) Then
                                            blnCheckedIn = True
                                            If blnCreateVersion Then
                                                ' After a new version, the parent folder's cached
                                                ' entry is refreshed and the tab page is reloaded so
                                                ' the grid shows it.
                                                EditHashTable(System.IO.Path.GetDirectoryName(GetPath(Filename, "N").Split(">"c)(0)), True)
                                                FillTabPage()
                                            End If

                                        End If
                                    Else
                                        XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                End If

                                WaitDialogFormClose(True)
                                ' The success message appears only after a real check-in. Every
                                ' other path releases the checkout instead.
                                If blnCheckedIn Then
                                    XtraMessageBox.Show("Size Optimized!", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Else
                                    clsFile.UndoCheckOut()
                                End If
                            Else
                                WaitDialogFormClose(True)

                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WaitDialogFormClose(True)
            DVCommon.ModMain.WriteLogError(, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Runs the PDFXEdit "op.document.optimize" operation on one PDF and writes the result over the
    ''' same file. The document is opened through the default file system, its permission is
    ''' checked, and it is added as the operation's input. Image optimization is then enabled with
    ''' the JPEG qualities set, the operation runs, and the file is saved in place. Returns False,
    ''' after undoing clsFile's checkout, when permission is refused or anything throws.
    ''' OptimizeMemory runs on every exit.
    ''' </summary>
    Public Function PDFOptimize(ByVal strfilepath As String, ByRef m_Inst As PDFXEdit.PXV_Inst, ByRef m_pxcInst As PDFXEdit.IPXC_Inst) As Boolean
        Const m_strNamePath = "settings.dat"
        Dim opid As Integer
        Dim m_op As IOperation
        Dim inputParam As ICabNode
        Dim aux_Inst As PDFXEdit.IAUX_Inst

        Dim cabName As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\" & m_strNamePath
        Dim pdFDoc As PDFXEdit.IPXC_Document = Nothing
        Try

            opid = m_Inst.Str2ID("op.document.optimize", False)   'op.document.optimizeimage' is generalized image optimization operation which has option for height/DPI selection; for monochrome compression same operation used by changing 'Comp' option)
            m_op = m_Inst.CreateOp(opid)
            inputParam = m_op.Params.Root("Input")
            Dim auxInst_Afs As PDFXEdit.IAFS_Inst = CType(m_Inst.GetExtension("AFS"), PDFXEdit.IAFS_Inst)
            ' The same AFS name is used to open the document and, later, to write it back, so the
            ' input file is overwritten.
            Dim pdFsName As PDFXEdit.IAFS_Name = auxInst_Afs.DefaultFileSys.StringToName(strfilepath)
            pdFDoc = CType(m_Inst.GetExtension("PXC"), PDFXEdit.IPXC_Inst).OpenDocumentFrom(pdFsName, Nothing, Nothing, 0, 0)

            ' Any permission status other than the one compared against counts as refused. The
            ' user is warned, the document is closed and the checkout is undone before returning
            ' False.
            If (pdFDoc.RequestPermission(CType(1, PDFXEdit.PXC_RequestObj), CType(4, PDFXEdit.PXC_RequestOper), IntPtr.Zero) <> CType(1, PDFXEdit.PXC_PermStatus)) Then
                XtraMessageBox.Show(MainModule.Message("PDF1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pdFDoc.Close()
                pdFDoc = Nothing
                clsFile.UndoCheckOut()
                Return False
            Else

                ' The opened document becomes the single input item of the operation.
                inputParam.Add().v = pdFDoc
                'specify image optimization options
                Dim imgOptions As PDFXEdit.CoAUX_Cab = m_op.Params.Root("Options")("Images")
                imgOptions("Enabled").v = True
                ' ReducedOnly is set together with Enabled on the Images options before the Comp
                ' qualities are set.
                imgOptions("ReducedOnly").v = True
                Dim CoAUX_Cab As PDFXEdit.CoAUX_Cab = imgOptions("Comp")
                CoAUX_Cab("Color.JPEGQuality").v = 3
                CoAUX_Cab("Grayscale.JPEGQuality").v = 0
                m_op.[Do]()


                ' The write happens only after m_op.Do finishes, so a failing operation leaves the
                ' file on disk unchanged.
                pdFDoc.WriteTo(pdFsName)
                pdFDoc.Close()
                Return True
            End If

        Catch Ex As System.Exception
            WriteLogOCR(Ex.ToString)
            ' The document is closed before the checkout is undone, so the library no longer holds
            ' the file.
            If pdFDoc IsNot Nothing Then pdFDoc.Close()
            clsFile.UndoCheckOut()

            WriteLogOCR("Optimize failed")
            aux_Inst = CType(m_Inst.GetExtension("AUX"), PDFXEdit.IAUX_Inst)
            WriteLogOCR("auxInst created")
            ' FormatHRESULT turns the exception's HRESULT into the library's message text for the
            ' OCR log.
            Dim msg As System.String = aux_Inst.FormatHRESULT(Ex.HResult)
            WriteLogOCR("aux msg:" & msg)
            Return False
        Finally
            ' Runs after both the True and False returns.
            OptimizeMemory()

        End Try
    End Function
    ''' <summary>
    ''' Exports the selected PDF to DOCX and opens it.
    ''' </summary>
    Private Sub submnuCnvrtWord_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuCnvrtWord.ItemClick
        Const method As String = "submnuCnvrtWord_ItemClick"
        Try
            ConvertPDFTo("DOCX")
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the selected PDF with the matching PDFXEdit export converter and opens the result in
    ''' its associated program. documentType picks the converter: "DOCX", "XLSX" or "PPTX". Returns
    ''' True once the output has been launched, and False when rights are refused, the download
    ''' fails or an exception occurs.
    ''' </summary>
    Private Function ConvertPDFTo(ByVal documentType As String) As Boolean
        Dim m_doc As IPXC_Document = Nothing
        Dim fileOutDocx As IAFS_File = Nothing
        Try
            Dim Arr() As String
            Dim strFileFoldrId As String
            Dim strConvertedDocPath As String

            Arr = MainModule.GetPath(Me.gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))("ID"), "N").Split(">"c)
            strFileFoldrId = Arr(0)

            'for checking file rights
            If Not FileFolderRight(IO.Path.GetFileName(strFileFoldrId), MainModule.RIGHT.READ, strUserId) Then
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim blnViewFile As Boolean = False
            Dim blncheckout As Boolean = False
            Dim blnpreviousmemorystream As System.IO.MemoryStream = Nothing
            'var to tell whether to view file after it has been downloaded or only download(save) the file 
            If MainModule.DownloadFile(Arr(1), IO.Path.GetFileName(strFileFoldrId), blnViewFile, blncheckout, blnpreviousmemorystream, False, False) Then

                ' DownloadFile is expected to have saved the file under strDownloadPath with its
                ' stored name, which m_pxcInst then opens.
                Dim filepath As String = strDownloadPath.ToString + "\" + Arr(1)

                Dim m_cnvrtr As IPXV_ExportConverter = Nothing

                Dim auth As New AuthCallback
                ' AuthCallback is passed to OpenDocumentFromFile as its callback argument.
                m_doc = m_pxcInst.OpenDocumentFromFile(filepath, auth)

                Dim filePath_ As String = ExpandUserFolder(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.FilePath, Nothing) + "Docsvault")
                ' A new GUID folder per call keeps exports of same-named files from clashing:
                ' "a.pdf" exported twice gives two separate "a.docx" files.
                Dim newFileFolder As String = Guid.NewGuid.ToString
                System.IO.Directory.CreateDirectory(IO.Path.Combine(filePath_, newFileFolder))
                WaitDialogFrm(Nothing, Nothing)
                ' The loop scans the registered export converters and stops at the first whose ID
                ' matches documentType.
                For i As Integer = 0 To m_Inst.ExportConvertersCount - 1

                    If m_Inst.ExportConverter(i).ID = "conv.exp.office.docx" And documentType = "DOCX" Then
                        m_cnvrtr = m_Inst.ExportConverter(i)
                        strConvertedDocPath = filePath_ + "\" + newFileFolder + "\" + System.IO.Path.GetFileNameWithoutExtension(filepath) + ".docx"

                        ' Each branch starts from the converter's default parameters.
                        Dim options As ICab = m_Inst.GetFormatConverterParams(False, m_cnvrtr.ID)

                        ' recognition mode shall be supported by related converters only
                        Dim auxInst As IAFS_Inst = CType(m_Inst.GetExtension("AFS"), IAFS_Inst)
                        Dim pdFsName As IAFS_Name = auxInst.DefaultFileSys.StringToName(strConvertedDocPath)
                        Dim fmode As Short = 2123
                        ' The output file is opened by AFS name in the GUID folder and is closed
                        ' right after the conversion.
                        fileOutDocx = auxInst.DefaultFileSys.OpenFile(pdFsName, fmode)

                        'recognition mode shall be supported by related converters only
                        m_cnvrtr.Convert(m_Inst, m_doc, fileOutDocx, 0, options)
                        fileOutDocx.Close()
                        fileOutDocx = Nothing
                        Exit For
                    ElseIf m_Inst.ExportConverter(i).ID = "conv.exp.office.xlsx" And documentType = "XLSX" Then
                        m_cnvrtr = m_Inst.ExportConverter(i)
                        strConvertedDocPath = filePath_ + "\" + newFileFolder + "\" + System.IO.Path.GetFileNameWithoutExtension(filepath) + ".xlsx"
                        Dim options As ICab = m_Inst.GetFormatConverterParams(False, m_cnvrtr.ID)

                        ' Only the XLSX export changes a converter option, NewSheetMode. The other
                        ' exports use the defaults.
                        options.Root("NewSheetMode").v = 1

                        Dim auxInst As IAFS_Inst = CType(m_Inst.GetExtension("AFS"), IAFS_Inst)
                        Dim pdFsName As IAFS_Name = auxInst.DefaultFileSys.StringToName(strConvertedDocPath)
                        Dim fmode As Short = 2123
                        fileOutDocx = auxInst.DefaultFileSys.OpenFile(pdFsName, fmode)

                        'recognition mode shall be supported by related converters only
                        m_cnvrtr.Convert(m_Inst, m_doc, fileOutDocx, 0, options)
                        fileOutDocx.Close()
                        fileOutDocx = Nothing
                        Exit For
                    End If
                    If m_Inst.ExportConverter(i).ID = "conv.exp.office.pptx" And documentType = "PPTX" Then
                        m_cnvrtr = m_Inst.ExportConverter(i)
                        strConvertedDocPath = filePath_ + "\" + newFileFolder + "\" + System.IO.Path.GetFileNameWithoutExtension(filepath) + ".pptx"

                        Dim options As ICab = m_Inst.GetFormatConverterParams(False, m_cnvrtr.ID)

                        ' recognition mode shall be supported by related converters only
                        Dim auxInst As IAFS_Inst = CType(m_Inst.GetExtension("AFS"), IAFS_Inst)
                        Dim pdFsName As IAFS_Name = auxInst.DefaultFileSys.StringToName(strConvertedDocPath)
                        Dim fmode As Short = 2123
                        fileOutDocx = auxInst.DefaultFileSys.OpenFile(pdFsName, fmode)

                        'recognition mode shall be supported by related converters only
                        m_cnvrtr.Convert(m_Inst, m_doc, fileOutDocx, 0, options)
                        fileOutDocx.Close()
                        fileOutDocx = Nothing
                        Exit For
                    End If
                Next

                ' The wait dialog and the source document are closed before the converted file is
                ' launched.
                WaitDialogFormClose(True)
                m_doc.Close()
                m_doc = Nothing
                Dim psi As New System.Diagnostics.ProcessStartInfo(strConvertedDocPath)
                ' UseShellExecute makes Windows open the file with the program registered for its
                ' extension.
                psi.UseShellExecute = True
                System.Diagnostics.Process.Start(psi)
                Return True
            End If
        Catch ex As System.Exception
            WaitDialogFormClose(True)
            ' Cleanup closes whichever PDFXEdit objects are still open before the HRESULT is
            ' logged.
            If fileOutDocx IsNot Nothing Then fileOutDocx.Close()
            If m_doc IsNot Nothing Then m_doc.Close()
            Dim aux_Inst As PDFXEdit.IAUX_Inst = CType(m_Inst.GetExtension("AUX"), PDFXEdit.IAUX_Inst)
            WriteLog("auxInst created")
            Dim msg As System.String = aux_Inst.FormatHRESULT(ex.HResult)
            WriteLog("aux msg:" & msg)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports the selected PDF to XLSX and opens it.
    ''' </summary>
    Private Sub submnuCnvrtExcel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuCnvrtExcel.ItemClick
        Const method As String = "submnuCnvrtExcel_ItemClick"
        Try
            ConvertPDFTo("XLSX")
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(, ex)
        End Try
    End Sub

End Class
