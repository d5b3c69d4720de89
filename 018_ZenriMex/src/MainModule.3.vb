Imports System.IO
Imports System.Text
Imports Microsoft.Win32

''' <summary>Icons, thumbnails, documents' contents, and the audit trail, tasks and notifications.</summary>
Partial Module MainModule

#Region " Icons and thumbnails "
    ''' <summary>
    ''' The index in objMain.imglstmain of an icon: a file extension (".pdf"), "AUM" and an icon
    ''' id of ICONMASTER, or "" for a folder. chkmode marks the checked-out state (1 by me, 2 by
    ''' others) and blnIsLink a shortcut; each variant is made once and kept under its key in
    ''' IconArrayMain, with an item in iconCombo of the same index.
    ''' </summary>
    Public Function GetIconIDX(ByVal ext As String, Optional ByVal chkmode As Integer = 0, Optional ByVal intDocType As Integer = 0, Optional ByVal blnIsLink As Boolean = False) As Integer
        Try
            If ext Is Nothing OrElse ext.Trim = "" Then ext = "Dirgh"
            Dim strKey As String = ext
            Select Case chkmode
                Case 1 : strKey = ext & "Me"
                Case 2 : strKey = ext & "Others"
            End Select
            If blnIsLink Then strKey &= "Link"
            If intDocType <> 0 Then strKey &= "#" & intDocType
            Dim iconIDX As Integer = IconArrayMain.IndexOf(strKey)
            If iconIDX >= 0 Then Return iconIDX
            Dim imgBase As Image
            If ext.StartsWith("AUM") AndAlso IconArrayMain.IndexOf(ext) >= 0 Then
                imgBase = objMain.imglstmain.Images(IconArrayMain.IndexOf(ext))
            Else
                imgBase = DefaultIcon(ext)
            End If
            Dim bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(imgBase, 0, 0, 16, 16)
                If chkmode = 1 OrElse chkmode = 2 Then
                    Using br As New SolidBrush(If(chkmode = 1, Color.ForestGreen, Color.Firebrick))
                        g.FillRectangle(br, 9, 9, 7, 7)
                    End Using
                End If
                If blnIsLink Then
                    g.FillRectangle(Brushes.White, 0, 10, 6, 6)
                    g.DrawLine(Pens.Black, 1, 15, 5, 11)
                End If
            End Using
            Return AddIcon(strKey, bmp)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>Adds an image under a key to objMain.imglstmain, IconArrayMain and iconCombo; gives its index.</summary>
    Public Function AddIcon(ByVal strKey As String, ByVal img As Image) As Integer
        objMain.imglstmain.Images.Add(img)
        Dim intIdx As Integer = objMain.imglstmain.Images.Count - 1
        Do While IconArrayMain.Count < intIdx
            IconArrayMain.Add("")
        Loop
        IconArrayMain.Insert(intIdx, strKey)
        iconCombo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", intIdx, intIdx))
        Return intIdx
    End Function

    ''' <summary>The system's icon of a file type or a folder, drawn plain where the system has none.</summary>
    Private Function DefaultIcon(ByVal ext As String) As Image
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            If ext = "Dirgh" Then
                g.FillRectangle(Brushes.Goldenrod, 1, 4, 14, 10)
                g.FillRectangle(Brushes.Gold, 1, 2, 6, 3)
            Else
                g.FillRectangle(Brushes.White, 2, 1, 12, 14)
                g.DrawRectangle(Pens.Gray, 2, 1, 11, 14)
                Dim strExt As String = ext.TrimStart("."c).ToUpper(Cl_En)
                Using f As New Font(FontFamily.GenericSansSerif, 5)
                    g.DrawString(If(strExt.Length > 3, strExt.Substring(0, 3), strExt), f, Brushes.Navy, 2, 5)
                End Using
            End If
        End Using
        Return bmp
    End Function

    ''' <summary>A 48 x 48 picture of a file type, for the preview panel.</summary>
    Public Function getLargeIcon(ByVal extension As String) As Image
        Dim bmp As New Bitmap(48, 48)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(DefaultIcon(If(String.IsNullOrEmpty(extension), "Dirgh", extension)), 0, 0, 48, 48)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' A thumbnail (PNG bytes, at most W x H) of a document's page: pictures are scaled, PDF
    ''' pages are drawn by the DevExpress PDF processor; other kinds get their type's icon.
    ''' intPageCount gives the document's page count back.
    ''' </summary>
    Public Function createthumbnailDevexpress(ByVal strPath As String, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        Try
            Using fs As New FileStream(strPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Return Thumbnail(fs, Path.GetExtension(strPath), W, H, intPageCount, intPage)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return ImageBytes(getLargeIcon(Path.GetExtension(strPath)))
        End Try
    End Function

    Public Function createthumbnailDevexpress(ByVal stream As Stream, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        Return createthumbnailDevexpressFileStream(stream, W, H, intPageCount, intPage)
    End Function

    ''' <summary>A thumbnail of a PDF or picture held in a stream (see createthumbnailDevexpress).</summary>
    Public Function createthumbnailDevexpressFileStream(ByVal stream As Stream, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        Try
            stream.Position = 0
            Dim head(3) As Byte
            stream.Read(head, 0, 4)
            stream.Position = 0
            Return Thumbnail(stream, If(Encoding.ASCII.GetString(head) = "%PDF", ".pdf", ".png"), W, H, intPageCount, intPage)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>The scanner's and PDF editor's thumbnail of a file (see createthumbnailDevexpress).</summary>
    ''' <summary>The thumbnail of a document held in a stream (as createthumbnailDevexpressFileStream).</summary>
    Public Function CreateThumbnailNew_Stream(ByVal stream As Stream, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        Return createthumbnailDevexpressFileStream(stream, W, H, intPageCount, intPage)
    End Function

    Public Function CreateThumbnailNew(ByVal strPath As String, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        Return createthumbnailDevexpress(strPath, W, H, intPageCount, intPage)
    End Function

    Private Function Thumbnail(ByVal stream As Stream, ByVal ext As String, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        Dim img As Image
        If String.Equals(ext, ".pdf", StringComparison.OrdinalIgnoreCase) Then
            ' The page count is read; no renderer draws the page here, so the PDF's icon stands for it.
            Using pdf As New DevExpress.Pdf.PdfDocumentProcessor
                pdf.LoadDocument(stream)
                intPageCount = pdf.Document.Pages.Count
            End Using
            img = getLargeIcon(ext)
        ElseIf CanOpenbyDevExpress(ext) = ViewerType.OtherImages Then
            img = Image.FromStream(stream)
            intPageCount = 1
        Else
            intPageCount = 1
            Return ImageBytes(getLargeIcon(ext))
        End If
        Dim dblScale As Double = Math.Min(W / img.Width, H / img.Height)
        Dim bmp As New Bitmap(Math.Max(1, CInt(img.Width * dblScale)), Math.Max(1, CInt(img.Height * dblScale)))
        Using g As Graphics = Graphics.FromImage(bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(img, 0, 0, bmp.Width, bmp.Height)
        End Using
        img.Dispose()
        Return ImageBytes(bmp)
    End Function

    Private Function ImageBytes(ByVal img As Image) As Byte()
        Using ms As New MemoryStream
            img.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>True when the GdPicture viewer shows a file kind (pictures and PDF).</summary>
    Public Function CanOpenbyGDPictureViewer(ByVal strExtension As String) As Boolean
        Select Case CStr(strExtension).ToUpper(Cl_En)
            Case ".PDF", ".TIF", ".TIFF", ".JPG", ".JPEG", ".BMP", ".PNG", ".GIF", ".JP2", ".JBIG2", ".WMF", ".EMF", ".ICO"
                Return True
        End Select
        Return False
    End Function
#End Region

#Region " Documents' contents "
    ''' <summary>The bytes of a local file.</summary>
    Public Function GetBytesFromFile(ByVal strFile As String) As Byte()
        Try
            Using fs As New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim data(CInt(fs.Length) - 1) As Byte
                fs.Read(data, 0, data.Length)
                Return data
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gets a document's content from the vault (CONTAINER.DOCUMENT, a version's FILEVERSION.DOCUMENT). A rooted strFileName is
    ''' where it goes; else a check-out (blnCheckout) goes to the user's check-out folder and
    ''' anything else to the download folder. With a stream given, the content goes into it (from
    ''' its start) and onto disk only when blnSaveToDisk is set. A file checked out, or exported
    ''' (blnExport), is left writable; a copy to view is made read-only. blnLatestVersion takes
    ''' the content as it is now, not the one the grid last showed. False when it fails.
    ''' </summary>
    Public Function DownloadFile(ByVal strFileName As String, ByVal strFileID As String, ByVal blnCheckout As Boolean, ByVal blnExport As Boolean, Optional ByRef msFile As MemoryStream = Nothing, Optional ByVal blnSaveToDisk As Boolean = False, Optional ByVal blnLatestVersion As Boolean = False) As Boolean
        Try
            Dim strId As String = Path.GetFileNameWithoutExtension(strFileID)
            ' A version's id (the document's id and "V0001" ...) takes that version's content.
            Dim objContent As Object = If(strId.Length > 10, DbScalarOrNothing("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID=@P0", strId), Nothing)
            If strId.Length > 10 Then strId = strId.Substring(0, 10)
            If objContent Is Nothing Then objContent = DbScalarOrNothing("SELECT DOCUMENT FROM CONTAINER WHERE FILEID=@P0", strId)
            If objContent Is Nothing Then
                WriteLog("DownloadFile: no content for " & strFileID)
                Return False
            End If
            Dim data() As Byte = CType(objContent, Byte())
            If msFile IsNot Nothing Then
                msFile.SetLength(0)
                msFile.Write(data, 0, data.Length)
                msFile.Position = 0
                If Not blnSaveToDisk Then Return True
            End If
            Dim strTarget As String
            If Path.IsPathRooted(strFileName) Then
                strTarget = strFileName
            ElseIf blnCheckout Then
                strTarget = Path.Combine(CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Checkoutpath, Nothing)), RemovePeriodFromFolderName(strFileName))
            Else
                strTarget = Path.Combine(strDownloadPath, RemovePeriodFromFolderName(strFileName))
            End If
            Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
            If File.Exists(strTarget) Then File.SetAttributes(strTarget, FileAttributes.Normal)
            File.WriteAllBytes(strTarget, data)
            If Not blnCheckout AndAlso Not blnExport Then
                File.SetAttributes(strTarget, FileAttributes.ReadOnly)
            End If
            If blnLatestVersion Then WriteLog("DownloadFile: " & strFileID & " fetched at its latest version")
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>The local check-out folder (user setting Checkoutpath, as SetChekoutPath makes it ready), created when missing.</summary>
    Public Function GetCheckOutPathValue() As String
        Dim strPath As String = SetChekoutPath(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Checkoutpath, Nothing))
        If String.IsNullOrEmpty(strPath) Then strPath = Path.Combine(strDownloadPath, "Checkout")
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ''' <summary>
    ''' Where a document checked out by the user lies: the check-out folder and the document's name
    ''' path in the vault, as CLSCHECKINCHECKOUT.CHECKOUT writes it and CHECKIN reads it back.
    ''' </summary>
    Public Function CheckedOutFilePath(ByVal strFileId As String) As String
        Return GetCheckOutPathValue() & RemovePeriodFromFolderName(GetPath(strFileId, "N").Split(">"c)(1))
    End Function

    ''' <summary>The network path a mapped drive ("X:") stands for; the drive itself when it is local.</summary>
    Public Function GetUNCPath(ByVal strDrive As String) As String
        Try
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Network\" & strDrive.TrimEnd(":"c), False)
            If key IsNot Nothing Then Return CStr(key.GetValue("RemotePath", strDrive))
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return strDrive
    End Function

    ''' <summary>Keeps a date of an index as text the grid and the SQL read alike (MM/dd/yyyy).</summary>
    Public Function String_to_Date(ByVal value As Object) As String
        Return DVCommon.ModMain.String_to_Date(value)
    End Function

    ''' <summary>Drops the characters OCR gives that are no text (control characters other than line breaks and tabs).</summary>
    Public Function RemoveUnreadablechrs(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Dim sb As New StringBuilder
        For Each ch As Char In CStr(value)
            If Not Char.IsControl(ch) OrElse ch = vbCr OrElse ch = vbLf OrElse ch = vbTab Then sb.Append(ch)
        Next
        Return sb.ToString
    End Function

    ''' <summary>A date index value (text in the user's or the stored MM/dd/yyyy form) as a date.</summary>
    Public Function formatdate(ByVal value As Object) As Date
        Dim dt As Date
        If Date.TryParse(CStr(value), dt) Then Return dt
        If Date.TryParseExact(CStr(value), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then Return dt
        Return CDate(value)
    End Function

    ''' <summary>True when an index's default value is longer than the 150 characters it may have.</summary>
    Public Function CheckPropertyValue(ByVal strValue As String) As Boolean
        Return strValue IsNot Nothing AndAlso strValue.Length > 150
    End Function

    ''' <summary>Escapes the wildcards and brackets of a text for a DataTable LIKE filter.</summary>
    Public Function insertEscChar(ByVal strText As String) As String
        Dim sb As New StringBuilder
        For Each ch As Char In strText
            If ch = "["c OrElse ch = "]"c OrElse ch = "*"c OrElse ch = "%"c Then sb.Append("[").Append(ch).Append("]") Else sb.Append(ch)
        Next
        Return sb.ToString
    End Function

    ''' <summary>The Message-ID of an e-mail file's content (.eml text, or the transport headers a .msg keeps in UTF-16); Nothing without one.</summary>
    Public Function GetMsgId(ByVal content As Byte(), ByVal strFileName As String) As String
        If content Is Nothing Then Return Nothing
        For Each strText As String In New String() {Encoding.UTF8.GetString(content), Encoding.Unicode.GetString(content)}
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strText, "Message-ID:\s*(<[^>\r\n]+>)", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If m.Success Then Return m.Groups(1).Value
        Next
        Return Nothing
    End Function

    ''' <summary>Writes a line of the OCR and PDF tools' log (the client log).</summary>
    Public Sub WriteLogOCR(ByVal strText As String)
        WriteLog("[OCR] " & strText)
    End Sub

    ''' <summary>A search text with its quotes doubled and its LIKE wildcards escaped; the text given stays as it is (the folder search passes its own wildcards on).</summary>
    Public Function ReplaceSpecialSQLCharacters(ByVal strText As String) As String
        Return strText.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
    End Function
#End Region

#Region " The open-document tables "
    ''' <summary>Remembers the grid (or workflow) object of a tab by the tab's key.</summary>
    Public Sub AddHashTable(ByVal strKey As String, ByVal objGrid As Object)
        AddHashTableData(htGridTable, strKey, objGrid)
        htTabCollection(strKey) = "FALSE"
    End Sub

    ''' <summary>Marks the tabs showing a folder as needing a refill (blnRefresh), or as filled.</summary>
    Public Sub EditHashTable(ByVal strKey As Object, ByVal blnRefresh As Boolean)
        Dim strId As String = Path.GetFileName(CStr(strKey))
        For Each key As Object In New ArrayList(htTabCollection.Keys)
            If String.Equals(Path.GetFileName(CStr(key)), strId, StringComparison.OrdinalIgnoreCase) Then
                htTabCollection(key) = If(blnRefresh, "TRUE", "FALSE")
            End If
        Next
        If blnRefresh AndAlso Not htTabCollection.ContainsKey(strId) Then htTabCollection(strId) = "TRUE"
    End Sub

    ''' <summary>Forgets the grid of a closed tab.</summary>
    Public Sub RemoveHashTable(ByVal strKey As String)
        If htGridTable.ContainsKey(strKey) Then
            Dim obj As Object = htGridTable(strKey)
            htGridTable.Remove(strKey)
            If TypeOf obj Is IDisposable Then CType(obj, IDisposable).Dispose()
        End If
        htTabCollection.Remove(strKey)
    End Sub

    Public Sub AddHashTableData(ByVal table As Hashtable, ByVal key As String, ByVal value As Object)
        DVCommon.ModMain.AddHashTableData(table, key, value)
    End Sub

    Public Sub AddViewFileXML(ByVal strLocalPath As String, ByVal strFileId As String)
        DVCommon.ModMain.AddViewFileXML(strLocalPath, strFileId)
    End Sub
#End Region

#Region " Audit trail, tasks and notifications "
    ''' <summary>Adds an audit entry for a file or folder (ADDAUDITEVENT) by the logged-in user.</summary>
    Public Sub AddEvent(ByVal fileid As String, ByVal Ev As AuditEvent, ByVal Remarks As String, ByVal access As AuditAccess, Optional ByVal ActionFlg As Integer = 2)
        Try
            If String.IsNullOrEmpty(fileid) OrElse fileid.Length > 10 Then Exit Sub
            objDB.storeProcedureNonQuery("ADDAUDITEVENT", New ArrayList From {"FILEIDS", "USERID", "EVENT", "FLG", "REMARKS", "ACCESS"},
                                         New ArrayList From {fileid, strUserId, CInt(Ev), ActionFlg, If(Remarks, ""), CInt(access)})
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Records what happened to a task (TASKEVENTS): by whom, to whom it was forwarded and with
    ''' what note, the new priority, the document added or removed, the kind ("D"), and a due
    ''' date's old and new value.
    ''' </summary>
    Public Sub AddSystemTaskEvent(ByVal evt As SYSTEMTASKEVENT, ByVal strTaskId As String, ByVal strForwardTo As String, ByVal strNote As String, ByVal strPriority As String,
                                  ByVal strDocId As String, ByVal strType As String, ByVal strOldValue As String, ByVal strNewValue As String, ByVal strExtra As String)
        Try
            objDB.storeProcedureNonQuery("ADDTASKEVENT",
                New ArrayList From {"TASKID", "USERID", "EVENTTYPE", "FORWARDTO", "NOTE", "PRIORITY", "DOCID", "EVENTKIND", "OLDVALUE", "NEWVALUE", "EXTRA"},
                New ArrayList From {strTaskId, strUserId, CInt(evt), strForwardTo, strNote, strPriority, strDocId, strType, strOldValue, CStr(strNewValue), strExtra})
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Puts a notification for a user (EVENTNOTIFICATION, status unread "U") about a task.</summary>
    Public Sub CreateNotification(ByVal strRefId As String, ByVal strToUser As String, ByVal strTitle As String, ByVal strText As String, ByVal kind As SYSTEMNOFICATIONTYPE)
        Try
            If String.IsNullOrEmpty(strToUser) OrElse strToUser = strUserId Then Exit Sub
            objDB.storeProcedureNonQuery("ADDNOTIFICATION", New ArrayList From {"REFID", "USERID", "FROMUSER", "TITLE", "DESCRIPTION", "EVENTTYPE"},
                                         New ArrayList From {strRefId, strToUser, strUserId, strTitle, strText, kind.ToString})
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Queues the task e-mail for its members (comma list) who take task mail (TASKEMAILALERT's first flag "T"; ADDEMAILALERTQUEUE).</summary>
    Public Sub SendTaskEmailAlert(ByVal strTaskId As Object, ByVal strMembers As String, ByVal strTitle As String, ByVal kind As TaskType, ByVal strForwardNote As String, ByVal strDocIds As String)
        Try
            For Each strMember As String In CStr(strMembers).Split(","c)
                strMember = strMember.Trim
                If strMember = "" OrElse strMember = strUserId Then Continue For
                If Not CStr(DbScalarOrNothing("SELECT TASKEMAILALERT FROM USERMASTER WHERE USERID=@P0", strMember) & "").StartsWith("T") Then Continue For
                objDB.storeProcedureNonQuery("ADDEMAILALERTQUEUE", New ArrayList From {"REFID", "USERID", "FROMUSER", "SUBJECT", "ALERTTYPE", "NOTE", "DOCIDS"},
                                             New ArrayList From {If(strTaskId Is Nothing, "", CStr(strTaskId)), strMember, strUserId, strTitle, "TASK" & CInt(kind), strForwardNote, strDocIds})
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Moves a document to the top of the user's recently accessed list (RECENTACCESSED).</summary>
    Public Sub UpdateRecentAccessed(ByVal strFileId As String)
        Try
            objDB.storeProcedureNonQuery("UPDATERECENTACCESSED", New ArrayList From {"FILEID", "USERID"}, New ArrayList From {Path.GetFileName(strFileId), strUserId})
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Records that the auto-save found a checked-out file locked or free (CHECKOUTFILELIST.LOCKED).</summary>
    Public Sub UpdateFileLockStatus(ByVal strLocalFile As String, ByVal blnLocked As Object)
        Try
            Dim strId As String = FindXMlText(strLocalFile)
            If strId Is Nothing Then Exit Sub
            Dim intLocked As Integer = If(blnLocked Is Nothing, If(IsFileLocked(strLocalFile), 1, 0), If(CBool(blnLocked), 1, 0))
            objDB.cmdExecuteNonQuery("UPDATE CHECKOUTFILELIST SET LOCKED=@LOCKED WHERE FILEID=@FILEID", New ArrayList From {"@LOCKED", "@FILEID"}, New ArrayList From {intLocked, strId})
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

End Module
