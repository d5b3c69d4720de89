' Partial form code for a PDF viewer that renames the displayed file in place from a toolbar
' editor, steps back and forth through a list of file IDs, streams each file's bytes from the
' database into memory for the PDF control, and refreshes the notes and profile panels. Rename
' works in two steps: the Tag of tbtnRename switches between "EDIT" and "SAVE", and blnflrm must
' be True before RenameFile does anything. Navigation shares state through ipic, strFileId and the
' parallel arrays (arrPictureFiles, arrDesc, arrSecurityID, arrOwnerID), which must stay
' index-aligned. MoveFileTo first commits any pending rename, then moves ipic, then calls
' Open_NextFile, which closes the current document, and only then reads the new stream and opens
' it.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.IO
Imports DVCommon.ModMain
Imports MelranexBL.MelranexUserSettings.UserSettings
Imports DevExpress.XtraBars
Imports System.Data
Imports DVCommon
Imports MelranexBL
Imports DevExpress.XtraSpellChecker
Imports System.Drawing.Printing
Imports DVDevPDFViewer

Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs in two phases chosen by tbtnRename.Tag: with "EDIT" it checks rights and puts the
    ''' filename editor into edit mode, and with any other tag it validates strflnm, saves it and
    ''' returns the toolbar to its idle state. Every Exit Function path returns the default False,
    ''' which MoveFileTo reads as "stay on this file".
    ''' </summary>
    Private Function RenameFile(ByVal strflnm As String) As Boolean
        Try
            ' When blnflrm is False nothing happens and False is returned; tbtnFilename_ItemClick
            ' sets the flag before calling.
            If blnflrm Then
                If tbtnRename.Tag = "EDIT" Then
                    ' A checked-out file cannot enter edit mode, and this returns False.
                    If IsCheckOut(strFileId) Then Exit Function
                    Dim canrenamefile As Boolean
                    canrenamefile = FileFolderRight(strFileId, MainModule.RIGHT.OVERWRITEANDDELETE, Nothing)
                    If canrenamefile = True Then
                        tbtnRename.Visibility = BarItemVisibility.Always
                        tbtnRename.Tag = "SAVE"
                        tbtnRename.Caption = "Save"
                        tbtnFilename.CanOpenEdit = True
                        tbtnRename.ImageIndex = 18
                        ' Every failure branch of the save phase restores this saved name, and the
                        ' extension rule compares against it, so the edit phase must run before
                        ' the save phase.
                        stroldfilename = tbtnFilename.EditValue.ToString.Trim()
                        tbtnFilename.Links(0).Focus()
                        BarManager1.ActiveEditor.Focus()
                        BarManager1.ActiveEditor.SelectAll()
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Dim stroldfilext As String
                    Dim strnewfilext As String
                    Dim strnewfilename As String

                    ' If nothing is left after unreadable characters are removed, the old name is
                    ' restored and edit mode is closed without any database change.
                    strnewfilename = RemoveUnreadablechrs(strflnm)
                    If strnewfilename = "" Then
                        XtraMessageBox.Show(Message("A98"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        tbtnFilename.EditValue = stroldfilename
                        tbtnRename.Visibility = BarItemVisibility.Never
                        tbtnRename.Tag = "EDIT"
                        tbtnRename.Caption = "Rename"
                        tbtnRename.ItemShortcut = New BarShortcut(Keys.F2)
                        tbtnRename.ImageIndex = 17
                        blnflrm = False
                        tbtnFilename.CanOpenEdit = False
                        Exit Function
                    End If
                    ' Names containing any of \/:*?<>| or a double quote are rejected, as are
                    ' names that start with a dot, such as ".pdf".
                    If Checkstring(strnewfilename, "\/:*?<>|" & Chr(34)) = True OrElse strnewfilename.StartsWith(".") Then
                        XtraMessageBox.Show(Message("A62") + Chr(13) + Chr(10) & "\/:*?<>|" & Chr(34), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        tbtnFilename.EditValue = stroldfilename
                        tbtnRename.Visibility = BarItemVisibility.Never
                        tbtnRename.Tag = "EDIT"
                        blnflrm = False
                        tbtnRename.Caption = "Rename"
                        tbtnRename.ItemShortcut = New BarShortcut(Keys.F2)
                        tbtnRename.ImageIndex = 17
                        tbtnFilename.CanOpenEdit = False
                        Exit Function
                    End If

                    Dim strpath As String()
                    Dim strFolderID As String
                    Dim strpath1 As String
                    ' GetPath's result is split on ">": element 0 gives the folder ID, taken as
                    ' the name of its parent directory, and element 1 gives the directory used to
                    ' build the new full path.
                    strpath = GetPath(strFileId, "N").Split(">")
                    strFolderID = Path.GetFileName(Path.GetDirectoryName(strpath(0)))
                    strpath1 = Path.GetDirectoryName(strpath(1)) + "\" + strnewfilename

                    ' The full path with the new name must fit in 255 characters; otherwise the
                    ' rename is abandoned and the old name is restored.
                    If (strpath1).ToString().Length > 255 Then
                        tbtnFilename.EditValue = stroldfilename
                        tbtnRename.Tag = "EDIT"
                        tbtnRename.Visibility = BarItemVisibility.Never
                        tbtnRename.Caption = "Rename"
                        tbtnRename.ItemShortcut = New BarShortcut(Keys.F2)
                        tbtnRename.ImageIndex = 17
                        blnflrm = False
                        tbtnFilename.CanOpenEdit = False
                        XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Function
                    End If
                    ' The original extension is kept. If the old name is "report.pdf", "summary"
                    ' becomes "summary.pdf" and "summary.txt" becomes "summary.txt.pdf", while
                    ' "SUMMARY.PDF" stays as typed because the comparison ignores case. If the old
                    ' name had no extension, any typed extension is dropped, so "notes.txt"
                    ' becomes "notes".
                    stroldfilext = Path.GetExtension(stroldfilename)
                    If stroldfilext <> "" Then
                        strnewfilext = Path.GetExtension(strnewfilename.Trim).ToUpper(Cl_En)
                        If strnewfilext = stroldfilext.ToUpper(Cl_En) Then
                        Else
                            strnewfilename = strnewfilename.ToString.Trim + stroldfilext
                            tbtnFilename.EditValue = strnewfilename
                        End If
                    Else
                        strnewfilename = Path.GetFileNameWithoutExtension(strnewfilename.ToString.Trim())
                    End If

                    ' Refuses the name if another file in the same folder that is not flagged
                    ' deleted already has it; the current file is excluded by its FILEID, so
                    ' keeping the same name is not reported as a clash.
                    If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID='" & strFolderID.ToString.Replace("'", "''") & "' AND UPPER(FILENAME) ='" & Trim(strnewfilename.Replace("'", "''")) & "' AND FILEID<>'" & strFileId.Replace("'", "''") & "' AND FILEDELETEFLAG ='N'", False) > 0 Then
                        tbtnFilename.EditValue = stroldfilename
                        tbtnRename.Tag = "EDIT"
                        tbtnRename.Caption = "Rename"
                        tbtnRename.ItemShortcut = New BarShortcut(Keys.F2)
                        tbtnRename.ImageIndex = 17
                        tbtnRename.Visibility = BarItemVisibility.Never
                        blnflrm = False
                        tbtnFilename.CanOpenEdit = False
                        XtraMessageBox.Show(My.Resources.File_Name + " " + strnewfilename + " " + Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Function
                    End If

                    ' The database is written only after every check has passed. After the update,
                    ' the audit entry records the old and new names, the recent list is touched,
                    ' and the open grid row is updated.
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILENAME =N'" & Trim(strnewfilename.Replace("'", "''")) & "', FILEACCESSEDDATE =GETDATE()  WHERE FILEID='" & strFileId.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                    AddEvent(strFileId, AuditEvent.Renamed, String.Format(My.Resources.AuditRemarks_FromTo, stroldfilename, strnewfilename), AuditAccess.Access, 2)

                    Call UpdateRecentAccessed(strFileId)

                    ' LocateByValue returns a negative index when the file is not in the active
                    ' grid view; in that case only the database and this form change.
                    Dim indx As Integer = objMain.gvActiveView.LocateByValue("ID", strFileId)
                    If indx >= 0 Then objMain.gvActiveView.SetRowCellValue(indx, "NAME", strnewfilename)

                    ' ShowFileName keeps only the text after the last backslash, so the caption
                    ' and editor show exactly strnewfilename.
                    strflname = Path.GetFileName(strflname) & "\" & strnewfilename
                    Call ShowFileName()
                    tbtnRename.Visibility = BarItemVisibility.Never
                    tbtnRename.Tag = "EDIT"
                    tbtnRename.Caption = "Rename"
                    tbtnRename.ItemShortcut = New BarShortcut(Keys.F2)
                    tbtnRename.ImageIndex = 17
                    blnflrm = False
                    tbtnFilename.CanOpenEdit = False
                    Return True
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged and the function falls through, returning False.
            WriteLogError(LogLocation.All, ex)
        End Try
    End Function

    ''' <summary>
    ''' Shows the part of strflname after the last backslash, so "C:\a\b.pdf" shows "b.pdf". With no
    ''' backslash, LastIndexOf gives -1, and the +1 makes it 0, so the whole string is shown.
    ''' </summary>
    Private Sub ShowFileName()
        Try
            tbtnFilename.EditValue = strflname.Substring(strflname.LastIndexOf("\") + 1)
            tbtnFilename.Hint = CStr(tbtnFilename.EditValue)
            Text = My.Resources.frmPDFViewerTitle & " - " & strflname.Substring(strflname.LastIndexOf("\") + 1)
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub

    Private Sub tbtnFilename_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFilename.ItemClick
        Try
            ' While the tag is "EDIT", the argument is not used and this click only opens edit
            ' mode.
            blnflrm = True
            RenameFile(strflname)
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub
    Private Sub tbtnPrevPict_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPict.ItemClick
        Try
            MoveFileTo("P")
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub

    Private Sub tbtnNextPict_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPict.ItemClick
        Try
            MoveFileTo("N")
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Takes "N" for next or "P" for previous. Any other value skips the index change but still
    ''' reloads the file at ipic. Nothing is done while blndisable is True, apart from the pending
    ''' rename and the removal from hstfrmPdfviewer.
    ''' </summary>
    Private Sub MoveFileTo(ByVal moveto As String)
        Try
            ' A rename still in edit mode is saved before leaving, and navigation stops if it
            ' fails, so the typed name is not lost.
            If (tbtnRename.Tag = "SAVE") Then
                If Not RenameFile(tbtnFilename.EditValue.ToString.Trim()) Then
                    Exit Sub
                End If
            End If
            ' Removes the key of the file being left, which must happen before strFileId is
            ' reassigned below.
            hstfrmPdfviewer.Remove(strFileId)
            If blndisable = False Then
                ' With 3 files and ipic = 1, "N" enables Previous, moves ipic to 2, and disables
                ' Next because 2 = Count - 1. At the ends, ipic does not change and the same file
                ' is reopened.
                If moveto = "N" Then
                    If arrPictureFiles.Count > 1 Then tbtnPrevPict.Enabled = True Else tbtnPrevPict.Enabled = False
                    If (ipic + 1) < arrPictureFiles.Count Then
                        ipic += 1
                        If blndisable = False Then
                            If ipic = arrPictureFiles.Count - 1 Then tbtnNextPict.Enabled = False
                        End If
                    End If
                ElseIf moveto = "P" Then
                    If arrPictureFiles.Count > 1 Then tbtnNextPict.Enabled = True Else tbtnNextPict.Enabled = False
                    If (ipic - 1) >= 0 Then
                        ipic -= 1
                        If blndisable = False Then
                            If ipic = 0 Then
                                tbtnPrevPict.Enabled = False
                            End If
                        End If
                    End If
                End If
                ' arrDesc, arrSecurityID and arrOwnerID are read with the same ipic, so they must
                ' stay aligned with arrPictureFiles.
                strFileId = arrPictureFiles(ipic)
                If Open_NextFile(strFileId) = True Then
                    DocNotesWindow.FileFolderId = strFileId
                    ' A scalar result of "-1" is treated as "no notes" and shown as empty.
                    Dim strNote As String = objDB.cmdExecuteScalar("SELECT NOTES FROM CONTAINER WHERE FILEID='" & strFileId.Replace("'", "''") & "'", False)
                    If strNote = "-1" Then
                        DocNotesWindow.Notes = ""
                    Else
                        DocNotesWindow.Notes = strNote
                    End If
                    MemoDesc.EditValue = arrDesc(ipic)
                    DocNotesWindow.SecurityID = arrSecurityID(ipic)
                    DocNotesWindow.OWNERID = arrOwnerID(ipic)

                    Dim strpath As String()
                    Try
                        strpath = GetPath(strFileId, "N").Split(">")
                        ' A fresh stream is required because Open_NextFile closed and disposed the
                        ' previous one.
                        memorystreamPDFViewer = New MemoryStream
                        ' The file name of path element 0 is passed as the file ID, with INIT 0.
                        Call ReadFileStream(memorystreamPDFViewer, Path.GetFileName(strpath(0)), 0)
                        If memorystreamPDFViewer IsNot Nothing Then
                            Dim stream_wrap As IStreamWrapper = New IStreamWrapper(memorystreamPDFViewer)
                            pdfctrl.OpenDocFrom(stream_wrap)
                        End If
                    Catch ex As Exception
                        ' If the bytes cannot be read or opened, the viewer closes instead of
                        ' showing a half-loaded document.
                        Me.Close()
                        Exit Sub
                    End Try
                    ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
                    ProfileProperties1.GetLookupData(strFileId, True, False)
                    ProfileProperties1.AllowEdit = False
                    btnCancel.Visible = False
                    btnSaveProfile.Visible = False
                    ProfileProperties1.Show_lkpProfile = False
                    If ProfileProperties1.dtProp.Rows.Count > 0 Then
                        ' Doubling "&" makes the window caption show a literal ampersand instead
                        ' of treating it as a mnemonic marker.
                        ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
                    End If
                    ProfileProperties1.RightPanelProfile = True
                Else
                    ' When opening fails, only the notes panel is cleared; ipic and strFileId have
                    ' already moved on.
                    DocNotesWindow.FileFolderId = "-1"
                    DocNotesWindow.Notes = ""
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills FileDownload with the stored bytes of strFileID and returns True on success, including
    ''' for an empty file. It returns False after logging any exception. Files up to 104857600 bytes
    ''' come in one stored-procedure call, and larger ones come in 1 MB chunks.
    ''' </summary>
    Private Function ReadFileStream(ByRef FileDownload As MemoryStream, ByVal strFileID As String, ByVal INIT As String) As Boolean
        Dim intChunkSize As Long = 1024 * 1024 '1 MB Chunksize
        Dim FilechunkBytes() As Byte
        Dim eofsize As Long
        Dim inx As Long
        Dim dsBLOB As New DataSet
        Dim aParamNames As ArrayList = New ArrayList
        Dim aParamValues As ArrayList = New ArrayList
        Dim aParamTypes As ArrayList = New ArrayList
        Dim aParamSizes As ArrayList = New ArrayList
        Dim aParamDirection As ArrayList = New ArrayList
        Dim ParamTypes As ArrayList = New ArrayList

        Try
            ' The size comes from the scalar function GET_FILESIZE, called with the same INIT and
            ' file ID.
            eofsize = CLng(objDB.cmdExecuteScalar("SELECT DBO.GET_FILESIZE('" & INIT.Replace("'", "''") & "','" & strFileID.Replace("'", "''") & "')", False))

            ' For a zero-size file, nothing is written to the stream.
            If eofsize = 0 Then
                Return True
            ElseIf eofsize <= 104857600 Then
                ' The single-call path sends INIT plus 6 (for example "0" becomes "6") and offset
                ' 0, while the chunk loop below sends INIT unchanged with 1-based offsets.
                aParamNames.Add("INIT") : aParamValues.Add((CDbl(INIT) + 6).ToString) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.Char) : aParamSizes.Add(1)
                aParamNames.Add("FID") : aParamValues.Add(strFileID) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.VarChar) : aParamSizes.Add(strFileID.Length)
                aParamNames.Add("FILEOFFSET") : aParamValues.Add(0) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.BigInt) : aParamSizes.Add(1)
                aParamNames.Add("LENGTHOFDATA") : aParamValues.Add(eofsize) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.Int) : aParamSizes.Add(eofsize)
                dsBLOB = objDB.storeProcedureDataset("READFROMFILESTREAM", aParamNames, aParamValues, Nothing, ParamTypes, aParamTypes, aParamSizes)
                FilechunkBytes = dsBLOB.Tables(0).Rows(0).Item(0)
                FileDownload.Write(FilechunkBytes, 0, FilechunkBytes.Length)

                ' The parameter lists are reused, so they must be emptied after each call;
                ' otherwise the next call would carry duplicate parameters.
                aParamNames.Clear()
                aParamValues.Clear()
                ParamTypes.Clear()
                aParamDirection.Clear()
                aParamTypes.Clear()
                aParamSizes.Clear()
                dsBLOB.Clear()
            Else
                ' Offsets are 1-based and step by one chunk C = 1048576. For a size of 100·C + 10,
                ' inx runs over 1, C+1, …, 100·C+1; the last step fails the test below and reads
                ' the 10 remaining bytes.
                For inx = 1 To eofsize - 1 Step intChunkSize
                    'Check if intChunkSize + inx is greater then eofsize
                    If intChunkSize + inx <= eofsize Then
                        aParamNames.Add("INIT") : aParamValues.Add(INIT.ToString) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.Char) : aParamSizes.Add(1)
                        aParamNames.Add("FID") : aParamValues.Add(strFileID) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.VarChar) : aParamSizes.Add(10)
                        aParamNames.Add("FILEOFFSET") : aParamValues.Add(inx) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.BigInt) : aParamSizes.Add(inx)
                        aParamNames.Add("LENGTHOFDATA") : aParamValues.Add(intChunkSize) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.Int) : aParamSizes.Add(intChunkSize)
                        dsBLOB = objDB.storeProcedureDataset("READFROMFILESTREAM", aParamNames, aParamValues, Nothing, ParamTypes, aParamTypes, aParamSizes)

                        FilechunkBytes = dsBLOB.Tables(0).Rows(0).Item(0)

                        FileDownload.Write(FilechunkBytes, 0, FilechunkBytes.Length)

                        aParamNames.Clear()
                        aParamValues.Clear()
                        ParamTypes.Clear()
                        aParamDirection.Clear()
                        aParamTypes.Clear()
                        aParamSizes.Clear()
                        dsBLOB.Clear()
                    Else
                        aParamNames.Add("INIT") : aParamValues.Add(INIT.ToString) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.Char) : aParamSizes.Add(1)
                        aParamNames.Add("FID") : aParamValues.Add(strFileID) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.VarChar) : aParamSizes.Add(10)
                        aParamNames.Add("FILEOFFSET") : aParamValues.Add(inx) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.BigInt) : aParamSizes.Add(0)
                        ' The remainder length is eofsize - inx + 1 because inx is a 1-based
                        ' offset. For example, 100·C+10 - (100·C+1) + 1 = 10.
                        aParamNames.Add("LENGTHOFDATA") : aParamValues.Add(eofsize - inx + 1) : ParamTypes.Add(1) : aParamTypes.Add(SqlDbType.Int) : aParamSizes.Add(0)
                        dsBLOB = objDB.storeProcedureDataset("READFROMFILESTREAM", aParamNames, aParamValues, Nothing, ParamTypes, aParamTypes, aParamSizes)

                        FilechunkBytes = dsBLOB.Tables(0).Rows(0).Item(0)


                        FileDownload.Write(FilechunkBytes, 0, FilechunkBytes.Length)

                        aParamNames.Clear()
                        aParamValues.Clear()
                        ParamTypes.Clear()
                        aParamDirection.Clear()
                        aParamTypes.Clear()
                        aParamSizes.Clear()
                        dsBLOB.Clear()
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
            Return False
        Finally
            ' The dataset is disposed and the chunk buffer is released on every path, including
            ' after an exception.
            dsBLOB.Dispose()
            Erase FilechunkBytes
        End Try
    End Function
    ''' <summary>
    ''' Checks preview rights and existence for the file at ipic, closes the current document and
    ''' stream, writes the view audit and access date, and updates strflname and the caption. It
    ''' does not load the new bytes; MoveFileTo does that afterwards. It returns False after showing
    ''' a message when rights or existence fail, and also after an exception.
    ''' </summary>
    Private Function Open_NextFile(ByVal strflid1 As String) As Boolean
        Try
            Dim strFileId1 As String = strflid1
            Call OptimizeMemory()
            ' Rights are read from the arrays at ipic rather than from strflid1, so ipic must
            ' already point to this file.
            If FileFolderRight(arrSecurityID(ipic), arrOwnerID(ipic), MainModule.RIGHT.PREVIEW, Nothing, Nothing) = True Then
                If IsFileFolderExist(strFileId1.Substring(0)) = True Then
                    Dim strpath As String()
                    Dim strFilePath As String
                    ' The extension comes from element 1, the display path. The built strFilePath
                    ' is used only to derive the audit event's name.
                    strpath = GetPath(strFileId1, "N").Split(">")
                    ext = Path.GetExtension(strpath(1))
                    If (strFileId1.Length > 10) AndAlso (Not InStr(strFileId1, "\")) Then
                        strFilePath = strpath(0).Substring(0, strpath(0).LastIndexOf("\") + 1) + strFileId1 + ext
                    Else
                        strFilePath = strpath(0) + ext
                    End If

                    ' Close PdfView
                    memorystreamPDFViewer.Close()
                    ' The previous stream and document are released here, before the caller opens
                    ' the next one.
                    memorystreamPDFViewer.Dispose()
                    pdfctrl.Doc.Close()
                    Call OptimizeMemory()

                    Call AddEvent(Path.GetFileNameWithoutExtension(strFilePath), AuditEvent.Viewed, "", AuditAccess.Access, 2)
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE =GETDATE() WHERE FILEID ='" & strFileId1.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    Call UpdateRecentAccessed(strFileId1)
                    strflname = strpath(1)
                    ' Points strfladrs at a fixed subfolder under the user's temp-path setting,
                    ' named after the new file.
                    strfladrs = objUserDefaults.GetTagCodeValue(UserProperty.tmppath, Nothing) + "Docsvault\" + strflname
                    Call ShowFileName()
                    Return True
                Else
                    Open_NextFile = False
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK)
                End If
            Else
                Open_NextFile = False
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        Finally
            ' Runs after every outcome, including failures and exceptions.
            Call OptimizeMemory()
        End Try
    End Function

    ''' <summary>
    ''' While the filename editor is active, Enter submits the typed name to RenameFile, and Escape
    ''' leaves edit mode.
    ''' </summary>
    Private Sub RepositoryItemTextEdit1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RepositoryItemTextEdit1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Dim strRename As String = CStr(CType(sender, TextEdit).EditValue)
                RenameFile(strRename)
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape restores the saved name and resets the button without touching the
                ' database.
                tbtnFilename.EditValue = stroldfilename
                tbtnRename.Visibility = BarItemVisibility.Never
                tbtnRename.Tag = "EDIT"
                tbtnRename.Caption = "Rename"
                tbtnRename.ImageIndex = 17
                tbtnRename.ItemShortcut = New BarShortcut(Keys.F2)
                tbtnFilename.CanOpenEdit = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub
    Private Sub FrmPDFViewer_new_KeyDown(sender As Object, e As KeyEventArgs)
        Try
            ' KeyData must be exactly F2, so Shift+F2 or Ctrl+F2 do not start a rename.
            If e.KeyData = Keys.F2 Then
                tbtnFilename.PerformClick()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the profile panel for fid in read-only mode and retitles the profile window from the
    ''' first row's PROFILENAME. It runs the same steps as MoveFileTo except that RightPanelProfile
    ''' is not set.
    ''' </summary>
    Private Sub ProfileProperties1_RefreshGrid(ByVal fid As String) Handles ProfileProperties1.RefreshGrid
        Try
            ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
            ProfileProperties1.GetLookupData(fid, True, False)
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If ProfileProperties1.dtProp.Rows.Count > 0 Then
                ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLog("Error in loading profile property")
            WriteLogError(LogLocation.All, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The values run contiguously from 0 to 57, and the underscore-named members sit between the
    ''' groups, so inserting a member renumbers every later value.
    ''' </summary>
    Public Enum IDS As Integer
        cmdbar_menubar = 0
        cmdbar_standard = 1
        cmdbar_file = 2
        cmdbar_view = 3
        cmdbar_pageZoom = 4
        cmdbar_pageNav = 5
        cmdbar_contentEditing = 6
        cmdbar_pageLayout = 7
        cmdbar_docOptions = 8
        cmdbar_commenting = 9
        cmdbar_measurement = 10
        cmdbar_properties = 11
        cmdbar_launchApp = 12
        cmdbar_addon = 13
        cmdbar_form = 14
        pageThumbnailsView = 15
        bookmarksView = 16
        contentsView = 17
        attachmentsView = 18
        signaturesView = 19
        commentsView = 20
        layersView = 21
        pdfNamedDestsView = 22
        propertiesView = 23
        searchView = 24
        stampsView = 25
        commentStylesView = 26
        panzoomView = 27
        _op_begin_ = 28
        op_document_printPages = 29
        op_newBlankDoc = 30
        op_imagesToDoc = 31
        op_textToDoc = 32
        op_combineDocs = 33
        op_document_insertPages = 34
        op_document_insertEmptyPages = 35
        op_document_deletePages = 36
        op_document_extractPages = 37
        op_document_OCRPages = 38
        op_document_movePages = 39
        op_document_rotatePages = 40
        op_document_replacePages = 41
        op_document_cropPages = 42
        op_document_resizePages = 43
        op_document_addWatermarks = 44
        op_document_summarizeAnnots = 45
        op_document_exportCommentsAndFields = 46
        op_document_importCommentsAndFields = 47
        op_document_exportToImages = 48
        _op_end_ = 49
        _e_begin_ = 50
        e_activeDocChanged = 51
        e_document_modStateChanged = 52
        e_document_sourceChanged = 53
        e_pagesView_endLayoutChanging = 54
        e_uiLanguageChanged = 55
        _e_end_ = 56
        _last_ = 57
    End Enum
End Class
