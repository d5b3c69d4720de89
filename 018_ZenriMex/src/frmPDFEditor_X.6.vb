' Adds document conversion, OCR, stamping, chunked file loading and profile refresh to the PDF
' editor form, all driven through the embedded pdfctrl control and its Inst object. Conversion
' saves the open document into _FileMemorystream, writes that to disk, reopens it through pxcInst
' and hands it to a matching export converter. OCR and the stamp both build operations from Inst
' and run them against pdfctrl.Doc. ReadFileStream fills a caller's MemoryStream from a database
' file stream, either in one call or in 1 MB blocks. Errors are logged with WriteLog or
' WriteLogError rather than raised to callers.
Imports System.Data.SqlClient
Imports System.IO
Imports AxPDFXEdit
Imports DevExpress.XtraEditors
Imports MelranexBL.MelranexUserSettings
Imports DVCommon
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler
Imports PDFXEdit

Partial Public Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Two ways a document can be checked out: to a location on disk or for editing in the
    ''' application.
    ''' </summary>
    Enum CheckoutMode
        CheckoutLocation
        EditInMelranex
    End Enum

    ''' <summary>
    ''' Members take sequential values from zero in declaration order, so inserting a member shifts
    ''' every later value. The operations and the events each sit between a begin and end marker,
    ''' and _last_ follows every member, so a range test against the markers only covers a new
    ''' member if it is placed inside them.
    ''' </summary>
    Enum IDS

        cmdbar_menubar
        cmdbar_standard
        cmdbar_file
        cmdbar_view
        cmdbar_pageZoom
        cmdbar_pageNav
        cmdbar_contentEditing
        cmdbar_pageLayout
        cmdbar_docOptions
        cmdbar_commenting
        cmdbar_measurement
        cmdbar_properties
        cmdbar_launchApp
        cmdbar_addon
        cmdbar_form

        pageThumbnailsView
        bookmarksView
        contentsView
        attachmentsView
        signaturesView
        commentsView
        layersView
        pdfNamedDestsView
        propertiesView
        searchView
        stampsView
        commentStylesView
        panzoomView

        _op_begin_

        op_document_printPages
        op_newBlankDoc
        op_imagesToDoc
        op_textToDoc
        op_combineDocs

        op_document_insertPages
        op_document_insertEmptyPages
        op_document_deletePages
        op_document_extractPages
        op_document_OCRPages
        op_document_movePages
        op_document_rotatePages
        op_document_replacePages
        op_document_cropPages
        op_document_resizePages
        op_document_addWatermarks
        op_document_summarizeAnnots
        op_document_exportCommentsAndFields
        op_document_importCommentsAndFields
        op_document_exportToImages

        _op_end_

        _e_begin_

        e_activeDocChanged
        e_document_modStateChanged
        e_document_sourceChanged
        e_pagesView_endLayoutChanging
        e_uiLanguageChanged

        _e_end_

        _last_
    End Enum

    ''' <summary>
    ''' Returns True once the exported file has been opened with its associated program, and False
    ''' after any failure, whose HRESULT is formatted and logged. documentType must be exactly
    ''' "DOCX", "XLSX" or "PPTX"; no other value matches a converter branch.
    ''' </summary>
    Public Function ConvertPDFTo(documentType As String) As Boolean

        Dim PDFDoc As IPXC_Document = Nothing
        Try
            Dim pdfstream As New IStreamWrapper(_FileMemorystream)
            'Save to memory stream  [start]
            pdfctrl.Doc.Save(pdfstream)
            ' The working copy goes into the user's check-out path with "Docsvault" appended,
            ' under the same file name as strfladrs, so an earlier copy with that name is
            ' overwritten.
            Dim subfolder As String = MainModule.objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.CheckOutPath, Nothing) & "Docsvault"
            Dim ConvertedDoc As String = System.IO.Path.Combine(subfolder, System.IO.Path.GetFileName(strfladrs))

            If (Not System.IO.Directory.Exists(subfolder)) Then
                System.IO.Directory.CreateDirectory(subfolder)
            End If

            ' Save leaves the position at the end of the stream; rewinding is needed or CopyTo
            ' would write an empty file. A stream that cannot seek keeps its position.
            _FileMemorystream.Position = If(_FileMemorystream.CanSeek, 0, _FileMemorystream.Position)

            Using fileStream = New FileStream(ConvertedDoc, FileMode.Create, FileAccess.Write)
                _FileMemorystream.CopyTo(fileStream)
            End Using

            Dim converter As IPXV_ExportConverter = Nothing
            Dim auth = New AuthCallback
            ' The converter works on a core document reopened from the disk copy, not on the
            ' document open in the viewer.
            PDFDoc = pxcInst.OpenDocumentFromFile(ConvertedDoc, auth)

            Dim checkOutPath As String = MainModule.objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.CheckOutPath, Nothing) + "Docsvault"

            ' A fresh GUID folder for each export keeps a new output from colliding with a file
            ' left open by an earlier export.
            Dim ExportFileLocation = checkOutPath & "\" & Guid.NewGuid.ToString()
            System.IO.Directory.CreateDirectory(ExportFileLocation)

            Dim ExportedFileName As String
            WaitDialogFrm(Nothing, Nothing)

            ' Scans the registered export converters for the one whose ID matches the requested
            ' type, converts, and leaves the loop. If none matches, ExportedFileName stays
            ' Nothing, the Process.Start below throws, and the Catch returns False.
            For index As Integer = 0 To pdfctrl.Inst.ExportConvertersCount - 1

                If (pdfctrl.Inst.ExportConverter(index).ID = "conv.exp.office.docx" And (documentType = "DOCX")) Then
                    converter = pdfctrl.Inst.ExportConverter(index)

                    ExportedFileName = ExportFileLocation + "\" + System.IO.Path.GetFileNameWithoutExtension(ConvertedDoc) + ".docx"

                    Dim params As ICab = pdfctrl.Inst.GetFormatConverterParams(False, converter.ID)

                    Dim auxExtension As IAFS_Inst = pdfctrl.Inst.GetExtension("AFS")
                    Dim name1 As IAFS_Name = auxExtension.DefaultFileSys.StringToName(ExportedFileName, 0, Nothing)

                    ' The three branches open their target file with the same combined flags.
                    Dim openFlags As Short = 8 Or 2048 Or 64 Or 3
                    Dim newFile = auxExtension.DefaultFileSys.OpenFile(name1, openFlags, Nothing, Nothing)
                    Try
                        ' Finally closes the target file even when Convert throws, and that
                        ' exception then reaches the outer Catch.
                        converter.Convert(pdfctrl.Inst, PDFDoc, newFile, 0, params, Nothing, 0, Nothing, Nothing)
                    Finally
                        newFile.Close(0, Nothing, Nothing)
                    End Try
                    Exit For
                ElseIf (pdfctrl.Inst.ExportConverter(index).ID = "conv.exp.office.xlsx" And (documentType = "XLSX")) Then
                    converter = pdfctrl.Inst.ExportConverter(index)

                    ExportedFileName = ExportFileLocation + "\" + System.IO.Path.GetFileNameWithoutExtension(ConvertedDoc) + ".xlsx"

                    Dim params As ICab = pdfctrl.Inst.GetFormatConverterParams(False, converter.ID)
                    ' Only the spreadsheet export changes a converter setting from its defaults.
                    params.Root("NewSheetMode").v = 1
                    Dim auxExtension As IAFS_Inst = pdfctrl.Inst.GetExtension("AFS")
                    Dim name1 As IAFS_Name = auxExtension.DefaultFileSys.StringToName(ExportedFileName, 0, Nothing)

                    Dim openFlags As Short = 8 Or 2048 Or 64 Or 3
                    Dim newFile = auxExtension.DefaultFileSys.OpenFile(name1, openFlags, Nothing, Nothing)
                    Try
                        converter.Convert(pdfctrl.Inst, PDFDoc, newFile, 0, params, Nothing, 0, Nothing, Nothing)
                    Finally
                        newFile.Close(0, Nothing, Nothing)
                    End Try
                    Exit For
                ElseIf (pdfctrl.Inst.ExportConverter(index).ID = "conv.exp.office.pptx" And (documentType = "PPTX")) Then
                    converter = pdfctrl.Inst.ExportConverter(index)
                    ExportedFileName = ExportFileLocation + "\" + System.IO.Path.GetFileNameWithoutExtension(ConvertedDoc) + ".pptx"
                    Dim params As ICab = pdfctrl.Inst.GetFormatConverterParams(False, converter.ID)
                    Dim auxExtension As IAFS_Inst = pdfctrl.Inst.GetExtension("AFS")
                    Dim name1 As IAFS_Name = auxExtension.DefaultFileSys.StringToName(ExportedFileName, 0, Nothing)

                    Dim openFlags As Short = 8 Or 2048 Or 64 Or 3
                    Dim newFile = auxExtension.DefaultFileSys.OpenFile(name1, openFlags, Nothing, Nothing)
                    Try
                        converter.Convert(pdfctrl.Inst, PDFDoc, newFile, 0, params, Nothing, 0, Nothing, Nothing)
                    Finally
                        newFile.Close(0, Nothing, Nothing)
                    End Try
                    Exit For

                End If


            Next
            WaitDialogFormClose(True)

            PDFDoc.Close()
            PDFDoc = Nothing
            ' UseShellExecute lets the operating system choose the program registered for the
            ' .docx, .xlsx or .pptx extension.
            Process.Start(New ProcessStartInfo(ExportedFileName) With {
             .UseShellExecute = True
            })


            Return True
        Catch ex As Exception
            WaitDialogFormClose(True)
            ' Closes the reopened document on failure too, so the working copy is not left held
            ' open.
            If PDFDoc IsNot Nothing Then PDFDoc.Close()

            ' Converts the exception's HRESULT into readable text through the AUX extension before
            ' logging it.
            Dim auxInst As IAUX_Inst = pdfctrl.Inst.GetExtension("AUX")
            WriteLog("auxInst created")
            Dim exmsg As String
            exmsg = auxInst.FormatHRESULT(ex.HResult)
            WriteLog("aux msg:" & exmsg)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Ignores the Boolean from ConvertPDFTo; failures are only logged, and this Catch logs
    ''' whatever ConvertPDFTo lets escape.
    ''' </summary>
    Public Sub ConvertToWord()
        Try
            ConvertPDFTo("DOCX")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    Public Sub ConvertToExcel()
        Try
            ConvertPDFTo("XLSX")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    Public Sub ConvertToPpt()
        Try
            ConvertPDFTo("PPTX")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the editor's OCR operation on the active document in place and shows a message on
    ''' success. It has no declared return type and no Return, so callers always get Nothing.
    ''' </summary>
    Public Function OCRDocument()
        Try
            WaitDialogFrm("Performing OCR...", Nothing)

            ' Resolves the operation's string name to the numeric ID that CreateOp needs.
            Dim opIdx As Int32 = pdfctrl.Inst.Str2ID("op.document.OCRPages2", False)
            Dim op As IOperation = pdfctrl.Inst.CreateOp(opIdx)
            Dim input As CoAUX_Cab = op.Params.Root("Input")
            Dim auth = New AuthCallback()
            Dim srcDoc As IPXV_Document = Me.pdfctrl.Doc
            input.v = srcDoc

            Dim options As CoAUX_Cab = op.Params.Root("Options")
            options("OutputType").v = 0
            ' With this False, pages that already carry text are processed too, not just
            ' image-only pages.
            options("SkipPagesWithText").v = False
            ' The inner Try covers running the operation and the outer one covers building it;
            ' both close the wait dialog and log the formatted HRESULT and message.
            Try
                op.Do()
                WaitDialogFormClose(False)
                XtraMessageBox.Show("OCR Complete!", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                WaitDialogFormClose(False)
                Dim auxInst As IAUX_Inst = pdfctrl.Inst.GetExtension("AUX")
                WriteLog("auxInst created")
                WriteLog("Exception while doing OCR:")
                Dim exmsg As String
                exmsg = auxInst.FormatHRESULT(ex.HResult)
                WriteLog("aux msg:" & exmsg)
                WriteLog("exception msg:" & ex.Message)
            End Try
        Catch ex As Exception
            WaitDialogFormClose(False)
            Dim auxInst As IAUX_Inst = pdfctrl.Inst.GetExtension("AUX")   'gets an instance of the aux library
            WriteLog("auxInst created")
            Dim exmsg As String
            exmsg = auxInst.FormatHRESULT(ex.HResult)
            WriteLog("aux msg:" & exmsg)
            WriteLog("exception msg:" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Adds a white free-text annotation with the current date and time to the first page of the
    ''' active document. Returns False only when the annotation cannot be inserted; after any caught
    ''' exception it still returns True.
    ''' </summary>
    Private Function Stamp() As Boolean
        Try
            Dim stampText As String = "Done by Gallatra on %x at %X"

            ' %x becomes the short date and %X the long time, in the current culture's formats.
            stampText = stampText.Replace("%x", Date.Now.Date.ToShortDateString())
            stampText = stampText.Replace("%X", Date.Now.ToLongTimeString())

            Dim tPosition As PXC_Point = Nothing
            tPosition.x = 200
            tPosition.y = 200

            Dim sz As SizeF = Nothing
            ' A throwaway bitmap supplies a Graphics object so the text can be measured; both are
            ' disposed straight after.
            Dim stampImage As New Bitmap(250, 400)
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(stampImage)
            sz = g.MeasureString(stampText, New Font("Arial", 14))
            g.Dispose()
            stampImage.Dispose()

            ' The box starts at (200, 200) in page coordinates and grows right and up by the
            ' measured size. For example, text measuring 300 by 22 gives left 200, bottom 200,
            ' right 500, top 222.
            Dim annotRect = New PXC_Rect()
            annotRect.left = tPosition.x
            annotRect.bottom = tPosition.y
            annotRect.right = tPosition.x + sz.Width
            annotRect.top = tPosition.y + sz.Height

            ' The font is created in the active document's core document, while the annotation
            ' goes on page 0 of pdfctrl.Doc.
            Dim stampFont As IPXC_Font = pdfctrl.Inst.ActiveDoc.CoreDoc.CreateNewFont("Arial", 0, 0)


            Dim ntype = CType(pdfctrl.Inst.GetExtension("PXS"), IPXS_Inst).StrToAtom("FreeText")
            Dim addedAnnot = pdfctrl.Doc.CoreDoc.Pages(0).InsertNewAnnot(ntype, annotRect, 0)
            If addedAnnot Is Nothing Then
                Return False
            End If
            Dim textAnnotData = CType(addedAnnot.Data, IPXC_AnnotData_FreeText)
            textAnnotData.Contents = stampText
            ' Text is sized from a 14 point measurement but drawn at 12 point, so the box has room
            ' to spare.
            textAnnotData.DefaultFontSize = 12
            textAnnotData.DefaultFont = stampFont

            Dim bg = auxInst.CreateColor(CType(0, ColorType))
            bg.SetRGB(1.0F, 1.0F, 1.0F)  ' White
            textAnnotData.Color = bg


            ' Assigns the edited data back to the annotation so the changes are applied to it.
            addedAnnot.Data = textAnnotData

            ' Notify new annot.
            Dim nopidx = pdfctrl.Inst.Str2ID("op.annots.addNew", False)
            Dim nop = pdfctrl.Inst.CreateOp(nopidx)
            nop.Params.Root("Input").Add(CType(0, CabDataTypeID)).v = addedAnnot
            nop.Do()

        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return True
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Stamp()

    End Sub
    ''' <summary>
    ''' Appends the stored file's bytes to FileDownload, which is written from its current position
    ''' and not rewound. Returns True on success, including a size of zero with nothing written, and
    ''' False after a logged failure.
    ''' </summary>
    Private Function ReadFileStream(ByRef FileDownload As System.IO.MemoryStream, ByVal strFileID As String, ByVal INIT As String) As Boolean

        Dim blockSize As Long = 1048576 'Considering 1MB Data for each Block
        Dim readByte As Byte()
        Dim ds As DataSet = New DataSet
        Dim FileSize As Long
        Dim parm As New ArrayList
        Dim vals As New ArrayList
        Dim pids As New ArrayList
        Dim ptypes As New ArrayList
        Dim datatypes As New ArrayList
        Dim psizes As New ArrayList
        Try
            ' The size comes from a database function; quotes in both arguments are doubled before
            ' they are embedded in the SQL text.
            FileSize = objDB.cmdExecuteScalar("SELECT DBO.GET_FILESIZE('" & Replace(INIT, "'", "''") & "','" & Replace(strFileID, "'", "''") & "')", False)
            If (FileSize = 0) Then
                Return True
            End If
            ' 104857600 is 100 times blockSize; files up to that size are read with a single
            ' procedure call.
            If (FileSize <= 104857600) Then
                parm.Add("INIT")
                vals.Add((INIT + 6).ToString())
                pids.Add(1)
                datatypes.Add(SqlDbType.Char)
                psizes.Add(1)

                parm.Add("FID")
                vals.Add(strFileID)
                pids.Add(1)
                datatypes.Add(SqlDbType.VarChar)
                psizes.Add(strFileID.Length)

                parm.Add("FILEOFFSET")
                vals.Add(0)
                pids.Add(1)
                datatypes.Add(SqlDbType.BigInt)
                psizes.Add(1)

                parm.Add("LENGTHOFDATA")
                vals.Add(FileSize)
                pids.Add(1)
                datatypes.Add(SqlDbType.Int)
                psizes.Add(FileSize)

                ds = objDB.storeProcedureDataset("READFROMFILESTREAM", parm, vals, Nothing, pids, datatypes, psizes)
                readByte = ds.Tables(0).Rows(0).Item(0)
                FileDownload.Write(readByte, 0, readByte.Length)
                ' The parallel parameter lists are cleared after each call so the next call starts
                ' empty.
                parm.Clear()
                vals.Clear()
                pids.Clear()
                ptypes.Clear()
                datatypes.Clear()
                psizes.Clear()
                ds.Clear()
            Else
                ' Larger files are read one block per call, with offsets from 1 in steps of
                ' blockSize. For FileSize 104857700, offsets 1 through 103809025 each read a full
                ' block, and offset 104857601 falls to the Else branch, which asks for 104857700 -
                ' 104857601 + 1 = 100 bytes.
                For fileOffset As Long = 1 To FileSize - 1 Step blockSize
                    ' A full block is requested only when it ends within FileSize; otherwise the
                    ' Else branch requests the remaining bytes.
                    If (fileOffset + blockSize <= FileSize) Then
                        parm.Add("INIT")
                        vals.Add(INIT.ToString())
                        pids.Add(1)
                        datatypes.Add(SqlDbType.Char)
                        psizes.Add(1)

                        parm.Add("FID")
                        vals.Add(strFileID)
                        pids.Add(1)
                        datatypes.Add(SqlDbType.VarChar)
                        psizes.Add(10)

                        parm.Add("FILEOFFSET")
                        vals.Add(fileOffset)
                        pids.Add(1)
                        datatypes.Add(SqlDbType.BigInt)
                        psizes.Add(fileOffset)

                        parm.Add("LENGTHOFDATA")
                        vals.Add(blockSize)
                        pids.Add(1)
                        datatypes.Add(SqlDbType.Int)
                        psizes.Add(blockSize)

                        ds = objDB.storeProcedureDataset("READFROMFILESTREAM", parm, vals, Nothing, pids, datatypes, psizes)
                        readByte = ds.Tables(0).Rows(0).Item(0)
                        FileDownload.Write(readByte, 0, readByte.Length)
                        parm.Clear()
                        vals.Clear()
                        pids.Clear()
                        ptypes.Clear()
                        datatypes.Clear()
                        psizes.Clear()
                        ds.Clear()
                    Else
                        parm.Add("INIT")
                        vals.Add(INIT.ToString())
                        pids.Add(1)
                        datatypes.Add(SqlDbType.Char)
                        psizes.Add(1)

                        parm.Add("FID")
                        vals.Add(strFileID)
                        pids.Add(1)
                        datatypes.Add(SqlDbType.VarChar)
                        psizes.Add(10)

                        parm.Add("FILEOFFSET")
                        vals.Add(fileOffset)
                        pids.Add(1)
                        datatypes.Add(SqlDbType.BigInt)
                        psizes.Add(0)

                        parm.Add("LENGTHOFDATA")
                        vals.Add(FileSize - fileOffset + 1)
                        pids.Add(1)
                        datatypes.Add(SqlDbType.Int)
                        psizes.Add(0)

                        ds = objDB.storeProcedureDataset("READFROMFILESTREAM", parm, vals, Nothing, pids, datatypes, psizes)
                        readByte = ds.Tables(0).Rows(0).Item(0)
                        FileDownload.Write(readByte, 0, readByte.Length)
                        parm.Clear()
                        vals.Clear()
                        pids.Clear()
                        ptypes.Clear()
                        datatypes.Clear()
                        psizes.Clear()
                        ds.Clear()
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.SQLServer, ex)
            Return False
        Finally
            ' Runs on success and failure alike.
            ds.Dispose()
            readByte = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reloads the profile panel for file fid as read-only, hides the save and cancel buttons, and
    ''' puts the profile name in the window title.
    ''' </summary>
    Private Sub ProfileProperties1_RefreshGrid(ByVal fid As System.String) Handles ProfileProperties1.RefreshGrid
        Try
            Dim parentName As String = System.IO.Path.GetFileName(strFullParentIDPath)

            ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
            ProfileProperties1.GetLookupData(fid, True, False)
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If (ProfileProperties1.dtProp.Rows.Count > 0) Then
                ' Ampersands are doubled so the title shows them literally rather than as mnemonic
                ' markers.
                ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
            End If
            ProfileProperties1.RightPanelProfile = True    'Enable Right Click
        Catch ex As Exception
            ' Errors are logged and the panel is left as it was.
            WriteLog("Error in loading profile property")
            WriteLogError(ModMain.LogLocation.SQLServer, ex)
        End Try
    End Sub
End Class
