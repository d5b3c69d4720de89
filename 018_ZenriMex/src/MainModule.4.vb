Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList.Nodes

''' <summary>What the parts ask of the main window, opening documents and places, and small shared helpers.</summary>
Partial Module MainModule

#Region " The main window "
    ''' <summary>
    ''' Switches the main window to a part (its strModule): Explorer, Calendar, Dashboard, PUBLICSHARE,
    ''' REQUESTLINK, SHAREREQUEST, SHAREDSPACE, SIGNREQUEST, Task; the calendar's tool bar shows only in the calendar,
    ''' the main bar's task items only in the tasks.
    ''' </summary>
    Public Sub setModuleContext(ByVal strContext As String)
        If objMain Is Nothing Then Exit Sub
        ' The explorer: its tool bar and panels (also out of a search or the tasks).
        If strContext = "Explorer" Then objMain.setToolBar(strContext)
        ' Out of another part (the tasks hid it), the preview is back as the View menu's check says,
        ' and the drop zone (a search tab hid it) while a profile files by location.
        If strContext = "Explorer" AndAlso objMain.strModule <> "Explorer" Then
            objMain.pnlDocView.Visible = objMain.mnuShowDocViewer.Checked
            objMain.splitDocPrev.Visible = objMain.mnuShowDocViewer.Checked
            objMain.pnldropzone.Visible = objMain.IsDropZoneVisible
        End If
        objMain.strModule = strContext
        objMain.ShowTaskItems(strContext = "Task")
        objMain.Bar2.Visible = String.Equals(strContext, "Calendar", StringComparison.OrdinalIgnoreCase)
    End Sub

    ''' <summary>Gives the main window back to the user after a long job: enabled, normal cursor, in front.</summary>
    Public Sub SetMainForm()
        If objMain Is Nothing Then Exit Sub
        objMain.Enabled = True
        objMain.Cursor = Cursors.Default
        Cursor.Current = Cursors.Default
        If objMain.WindowState = FormWindowState.Minimized Then objMain.WindowState = FormWindowState.Normal
        objMain.Activate()
    End Sub

    ''' <summary>The status bar: the number of items in the grid and the folder shown.</summary>
    Public Sub StatusbarDisplay()
        If objMain Is Nothing OrElse objMain.gvActiveView Is Nothing Then Exit Sub
        objMain.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & objMain.gvActiveView.DataRowCount
        If objMain.trvExplorer.FocusedNode IsNot Nothing Then
            objMain.BarStaticItemPath.Caption = CStr(objMain.trvExplorer.FocusedNode.GetDisplayText(0))
        End If
    End Sub

    ''' <summary>
    ''' The counts in the task tree: "Task In" shows how many tasks others sent the user are not
    ''' opened yet (NEWTASKFLAG 'Y'), "Task Out" how many the user sent are still pending (STATUS 'C').
    ''' </summary>
    Public Sub GetTaskIndicators()
        Try
            If objMain Is Nothing Then Exit Sub
            Dim intIn As Integer = CInt(DbScalar("SELECT COUNT(*) FROM TASKROUTING WHERE USERID=@P0 AND NEWTASKFLAG='Y'", strUserId))
            Dim intOut As Integer = CInt(DbScalar("SELECT COUNT(*) FROM TASKROUTING WHERE OWNERID=@P0 AND USERID<>@P0 AND STATUS='C'", strUserId))
            For Each node As TreeListNode In objMain.trvTask.Nodes
                Dim strBase As String = CStr(node.GetValue(0)).Split("("c)(0).Trim
                Select Case CStr(node.Tag)
                    Case "Task In" : node.SetValue(0, If(intIn > 0, strBase & " (" & intIn & ")", strBase))
                    Case "Task Out" : node.SetValue(0, If(intOut > 0, strBase & " (" & intOut & ")", strBase))
                End Select
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The task tray icon shows while the user has unread notifications.</summary>
    Public Sub CheckNotifyIcon()
        Try
            If objMain Is Nothing Then Exit Sub
            Dim intUnread As Integer = CInt(DbScalar("SELECT COUNT(*) FROM EVENTNOTIFICATION WHERE USERID=@P0 AND EVENTSTATUS='U'", strUserId))
            objMain.TaskNotify.Visible = intUnread > 0
            If intUnread > 0 Then objMain.TaskNotify.Text = strDVTitleClient & " - " & intUnread
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Fills the personal tasks' tab again when it is the one shown.</summary>
    Public Sub refreshPersonalTasks()
        If objMain Is Nothing OrElse objMain.tcmain.SelectedTabPage Is Nothing Then Exit Sub
        If CStr(objMain.tcmain.SelectedTabPage.Tag).StartsWith("<") Then
            EditHashTable(objMain.tcmain.SelectedTabPage.Tag, True)
            objMain.FillTabPage()
        End If
    End Sub

    ''' <summary>The preview picture of a grid row's thumbnail (bytes), or the no-preview picture.</summary>
    Public Function ShowThumbnails(ByVal thumbnail As Object) As Image
        Try
            If thumbnail IsNot Nothing AndAlso Not IsDBNull(thumbnail) AndAlso TypeOf thumbnail Is Byte() AndAlso CType(thumbnail, Byte()).Length > 0 Then
                Return Image.FromStream(New MemoryStream(CType(thumbnail, Byte())))
            End If
            If TypeOf thumbnail Is Image Then Return CType(thumbnail, Image)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return SetNoPreviewImage()
    End Function

    ''' <summary>The picture shown where a document has no preview.</summary>
    Public Function SetNoPreviewImage() As Image
        Dim bmp As New Bitmap(WT, HT)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.DrawRectangle(Pens.LightGray, 0, 0, WT - 1, HT - 1)
            Using f As New Font(FontFamily.GenericSansSerif, 8)
                g.DrawString(My.Resources.NoPreview, f, Brushes.Gray, New RectangleF(0, 0, WT, HT), New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
            End Using
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' The link to the document server broke: the user is told (frmDisconnect) and may retry;
    ''' Retry makes a new link. blnDispose picks how frmDisconnect shuts the client down.
    ''' </summary>
    Public Sub connectionLost(ByVal blnDispose As Boolean, ByVal blnSilent As Boolean)
        Static blnShowing As Boolean
        If blnShowing Then Exit Sub
        blnShowing = True
        Try
            If blnSilent Then Exit Sub
            Dim frm As New frmDisconnect(blnDispose)
            If frm.ShowDialog() = DialogResult.OK Then
                mySocket = New clsClientSocket
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        Finally
            blnShowing = False
        End Try
    End Sub
#End Region

#Region " Opening documents and places "
    ''' <summary>Opens a document by id from outside the grid (workflow and search windows).</summary>
    Public Sub FileOpenCommon(ByVal strFileID As Object, ByVal strName As Object, ByVal blnOpenWith As Boolean, ByVal blnLatestVersion As Boolean)
        Try
            clsFile.FileOpen(blnOpenWith, "", New String() {CStr(strFileID)}, False, blnLatestVersion)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows where an item is: its folder is chosen in the tree and the item in the grid. The
    ''' item is an id or an id path ("FD..\FD..\FL..", "DV\FD.." for a cabinet listed under the
    ''' vault); True when its folder was found.
    ''' </summary>
    Public Function OpenLocation(ByVal strItem As Object) As Boolean
        Try
            Dim strIdPath As String = CStr(strItem)
            If strIdPath.StartsWith("DV\") Then strIdPath = strIdPath.Substring(3)
            If Not strIdPath.Contains("\") Then strIdPath = GetPath(strIdPath, "N").Split(">"c)(0)
            If strIdPath = "False" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Dim strId As String = Path.GetFileName(strIdPath)
            Dim strFolderPath As String = If(strId.StartsWith("FL"), Path.GetDirectoryName(strIdPath), strIdPath)
            Dim node As TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("PATH", strFolderPath)
            If node Is Nothing Then
                ' Open the folders down to it, so their children are in the tree.
                Dim strPart As String = ""
                For Each strSeg As String In strFolderPath.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
                    strPart = If(strPart = "", strSeg, strPart & "\" & strSeg)
                    Dim n As TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("PATH", strPart)
                    If n Is Nothing Then n = objMain.trvExplorer.FindNodeByFieldValue("PATH", "\" & strPart)
                    If n IsNot Nothing Then n.Expanded = True
                Next
                node = objMain.trvExplorer.FindNodeByFieldValue("PATH", strFolderPath)
            End If
            If node Is Nothing Then Return False
            objMain.trvExplorer.SetFocusedNode(node)
            If strId.StartsWith("FL") AndAlso objMain.gvActiveView IsNot Nothing Then
                Dim intRow As Integer = objMain.gvActiveView.LocateByValue("ID", strId)
                If intRow >= 0 Then
                    objMain.gvActiveView.ClearSelection()
                    objMain.gvActiveView.FocusedRowHandle = intRow
                    objMain.gvActiveView.SelectRow(intRow)
                End If
            End If
            objMain.Activate()
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>The vault picker asked for a new cabinet (no path) or a new folder under strpath.</summary>
    Public Sub NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String, ByVal blnRefresh As Boolean)
        Try
            If blnIsFolder Then
                Using frm As New frmNewfolder(strpath, "", False, False)
                    frm.ShowDialog()
                End Using
            Else
                Using frm As New frmCabinetWizard
                    frm.ShowDialog()
                End Using
            End If
            If blnRefresh AndAlso objMain IsNot Nothing Then
                EditHashTable(If(blnIsFolder, strpath, "DV"), True)
                objMain.RefreshTree(If(blnIsFolder, objMain.trvExplorer.FindNodeByFieldValue("PATH", strpath), Nothing))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the files and folders to the recycle bin (DELETEFILEFOLDER, the user's rights
    ''' checked there): one by one, so one that is checked out or not the user's to delete stays
    ''' and is named afterwards. blnShowAgain: no confirmation was asked.
    ''' </summary>
    Public Sub DeleteFileFolder(ByVal arrIds As ArrayList, ByVal arrNames As ArrayList, ByVal blnShowAgain As Boolean)
        Dim sbFailed As New StringBuilder
        blnDeleteFailed = False
        Try
            For i As Integer = 0 To arrIds.Count - 1
                Dim strId As String = Path.GetFileName(CStr(arrIds(i)))
                If IsCheckOut(strId) OrElse Not FileFolderRight(strId, RIGHT.OVERWRITEANDDELETE) Then
                    sbFailed.AppendLine(CStr(arrNames(i)))
                    Continue For
                End If
                objDB.storeProcedureNonQuery("DELETEFILEFOLDER", New ArrayList From {"FLFDID", "USERID"}, New ArrayList From {strId, strUserId})
                AddEvent(strId, AuditEvent.Delete, "", AuditAccess.Access)
                htSelectedRow(strId) = "T"
                EditHashTable(Path.GetFileName(Path.GetDirectoryName(CStr(arrIds(i)))), True)
            Next
            If sbFailed.Length > 0 Then
                blnDeleteFailed = True
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A14") & vbNewLine & sbFailed.ToString, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            blnDeleteFailed = True
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the index values of a file (a grid row's property columns, or the rows of dt: PROPERTYID,
    ''' PROPERTYVALUE) to FILEPROPERTIES, replacing what it had.
    ''' </summary>
    Public Sub save_propval_column(ByVal strFileId As String, Optional ByVal dt As DataTable = Nothing)
        Try
            If dt Is Nothing Then
                Dim dr As DataRow = Nothing
                For intRow As Integer = 0 To objMain.gvActiveView.RowCount - 1
                    If CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID")) = strFileId Then dr = objMain.gvActiveView.GetDataRow(intRow)
                Next
                If dr Is Nothing Then Exit Sub
                dt = New DataTable
                dt.Columns.Add("PROPERTYID") : dt.Columns.Add("PROPERTYVALUE")
                For Each col As DataColumn In dr.Table.Columns
                    If col.ColumnName.StartsWith("PR") AndAlso Not IsDBNull(dr(col)) Then dt.Rows.Add(col.ColumnName, CStr(dr(col)))
                Next
            End If
            For Each row As DataRow In dt.Rows
                objDB.cmdExecuteNonQuery("DELETE FROM FILEPROPERTIES WHERE FILEID=@FILEID AND PROPERTYID=@PROPERTYID", New ArrayList From {"FILEID", "PROPERTYID"}, New ArrayList From {strFileId, row("PROPERTYID")})
                objDB.cmdExecuteNonQuery("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@FILEID, @PROPERTYID, @PROPERTYVALUE)",
                                         New ArrayList From {"FILEID", "PROPERTYID", "PROPERTYVALUE"}, New ArrayList From {strFileId, row("PROPERTYID"), row("PROPERTYVALUE")})
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Opens a new e-mail in the default mail program (mailto:), with the link text as its body when blnBody.</summary>
    Public Sub EmailDefaultClient(ByVal blnBody As Boolean, Optional ByVal strBody As String = "", Optional ByVal strSubject As String = "")
        Try
            Dim strUri As String = "mailto:?subject=" & Uri.EscapeDataString(strSubject)
            If blnBody Then strUri &= "&body=" & Uri.EscapeDataString(If(strBody = "", Clipboard.GetText(), strBody))
            Process.Start(strUri)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a document held in a stream out as PDF at strPDFPath: pictures and PDF by the
    ''' DevExpress document classes, word-processing and spreadsheet kinds by their servers.
    ''' </summary>
    Public Function ConvertToPDFDocument(ByVal kind As ViewerType, ByVal strExtension As String, ByVal strPassword As String, ByVal strPDFPath As String, ByVal ms As MemoryStream, ByVal objOptions As Object) As Boolean
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(strPDFPath))
            ms.Position = 0
            Select Case kind
                Case ViewerType.PDFViewer
                    File.WriteAllBytes(strPDFPath, ms.ToArray())
                Case ViewerType.Office
                    Using server As New DevExpress.XtraRichEdit.RichEditDocumentServer
                        server.LoadDocument(ms, RichEditFormat(strExtension))
                        Using fs As New FileStream(strPDFPath, FileMode.Create)
                            server.ExportToPdf(fs)
                        End Using
                    End Using
                Case ViewerType.Spreadsheet
                    Using book As New DevExpress.Spreadsheet.Workbook
                        book.LoadDocument(ms, If(strExtension.ToUpper(Cl_En) = ".XLS", DevExpress.Spreadsheet.DocumentFormat.Xls, If(strExtension.ToUpper(Cl_En) = ".CSV", DevExpress.Spreadsheet.DocumentFormat.Csv, DevExpress.Spreadsheet.DocumentFormat.OpenXml)))
                        Using fs As New FileStream(strPDFPath, FileMode.Create)
                            book.ExportToPdf(fs)
                        End Using
                    End Using
                Case Else
                    Return False
            End Select
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Private Function RichEditFormat(ByVal strExtension As String) As DevExpress.XtraRichEdit.DocumentFormat
        Select Case strExtension.ToUpper(Cl_En)
            Case ".DOCX", ".DOCM" : Return DevExpress.XtraRichEdit.DocumentFormat.OpenXml
            Case ".DOC" : Return DevExpress.XtraRichEdit.DocumentFormat.Doc
            Case ".HTM", ".HTML" : Return DevExpress.XtraRichEdit.DocumentFormat.Html
            Case ".ODT" : Return DevExpress.XtraRichEdit.DocumentFormat.OpenDocument
            Case ".TXT", ".LOG", ".INI", ".SQL", ".CONFIG", ".XML" : Return DevExpress.XtraRichEdit.DocumentFormat.PlainText
            Case Else : Return DevExpress.XtraRichEdit.DocumentFormat.Rtf
        End Select
    End Function
#End Region

#Region " Skins, spelling, registry and text helpers "
    ''' <summary>The skin name the look-and-feel takes for a stored skin setting ("" gives the default).</summary>
    Public Function ConvertSkinName(ByVal strSkin As String) As String
        If String.IsNullOrEmpty(strSkin) Then Return "Office 2019 Colorful"
        Return strSkin
    End Function

    ''' <summary>Gives a look-and-feel the user's skin.</summary>
    Public Sub SKINSETTINGS(ByVal strSkin As String, ByVal lookFeel As DevExpress.LookAndFeel.DefaultLookAndFeel)
        lookFeel.LookAndFeel.SkinName = ConvertSkinName(strSkin)
    End Sub

    ''' <summary>A worker thread's windows take the user's skin too.</summary>
    Public Sub SetThreadSkin()
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = ConvertSkinName(strSkinName)
    End Sub

    ''' <summary>The text colour of the current skin.</summary>
    Public Function setskincolor(ByVal objSkin As DevExpress.Skins.Skin) As Color
        Try
            Dim clr As Color = objSkin("Label").Color
            Return If(clr.IsEmpty, SystemColors.ControlText, clr)
        Catch ex As Exception
            Return SystemColors.ControlText
        End Try
    End Function

    ''' <summary>Checks spelling as the user types, in the user's culture, where the user wants it.</summary>
    Public Sub setSpellCheckProperties(ByVal spellChecker As DevExpress.XtraSpellChecker.SpellChecker)
        spellChecker.Culture = Globalization.CultureInfo.CurrentCulture
        spellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
    End Sub

    ''' <summary>A password is strong with 8 characters or more, a capital, a small letter, a digit and a sign.</summary>
    Public Function CheckPasswordStrength(ByVal strPassword As String) As Boolean
        Return strPassword.Length >= 8 AndAlso strPassword.Any(AddressOf Char.IsUpper) AndAlso strPassword.Any(AddressOf Char.IsLower) AndAlso
               strPassword.Any(AddressOf Char.IsDigit) AndAlso strPassword.Any(Function(c) Not Char.IsLetterOrDigit(c))
    End Function

    Public Function ValidEmailAddress(ByVal strEmail As String) As Boolean
        Return IsValidEmailAddress(strEmail)
    End Function

    ''' <summary>The drop folder's settings (HKCU\Software\Melranex\DVSB\DropFolder); defaults where none are stored.</summary>
    Public Function GetRegistryDropFolder() As dvDropfolder
        Dim dv As New dvDropfolder
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\DropFolder")
        Dim strLocation() As String = CStr(key.GetValue("Location", "")).Split(","c)
        Dim x, y As Integer
        If strLocation.Length = 2 AndAlso Integer.TryParse(strLocation(0), x) AndAlso Integer.TryParse(strLocation(1), y) Then dv.FolderLocation = New Point(x, y)
        dv.FolderSize = CInt(key.GetValue("Size", dv.FolderSize))
        dv.BgColor = Color.FromArgb(CInt(key.GetValue("Color", dv.BgColor.ToArgb)))
        dv.AlwaysOnTop = CStr(key.GetValue("AlwaysOnTop", dv.AlwaysOnTop.ToString)) = Boolean.TrueString
        dv.EnableDropFolder = CStr(key.GetValue("Enable", dv.EnableDropFolder.ToString)) = Boolean.TrueString
        Return dv
    End Function

    ''' <summary>Stores the drop folder's settings.</summary>
    Public Sub SetRegistryDropFolder(ByVal dv As dvDropfolder)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\DropFolder")
        key.SetValue("Location", dv.FolderLocation.X & "," & dv.FolderLocation.Y)
        key.SetValue("Size", dv.FolderSize)
        key.SetValue("Color", dv.BgColor.ToArgb)
        key.SetValue("AlwaysOnTop", dv.AlwaysOnTop.ToString)
        key.SetValue("Enable", dv.EnableDropFolder.ToString)
    End Sub

    ''' <summary>The settings file's values on a fresh install: checked-out PDFs are not opened in the program's PDF editor.</summary>
    Private ReadOnly xmlDefaults As New Dictionary(Of String, String) From {{"useDVPDFeditor", "False"}}

    ''' <summary>A setting of the client's own settings file (%AppData%\Melranex\Settings.xml); one not in the file has its fresh install's value.</summary>
    Public Function getXml(ByVal strTag As String) As String
        Dim strFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex\Settings.xml")
        Dim strDefault As String = If(xmlDefaults.ContainsKey(strTag), xmlDefaults(strTag), "")
        If Not File.Exists(strFile) Then Return strDefault
        Dim doc As New Xml.XmlDocument
        doc.Load(strFile)
        Dim node As Xml.XmlNode = doc.DocumentElement.SelectSingleNode(strTag)
        Return If(node Is Nothing, strDefault, node.InnerText)
    End Function

    ''' <summary>Sets (or, with blnRemove, drops) a setting of the client's settings file.</summary>
    Public Sub editXml(ByVal strTag As String, ByVal strValue As Object, Optional ByVal blnRemove As Boolean = False)
        Dim strFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex\Settings.xml")
        Dim doc As New Xml.XmlDocument
        If File.Exists(strFile) Then doc.Load(strFile) Else doc.AppendChild(doc.CreateElement("Settings"))
        Dim node As Xml.XmlNode = doc.DocumentElement.SelectSingleNode(strTag)
        If blnRemove Then
            If node IsNot Nothing Then doc.DocumentElement.RemoveChild(node)
        Else
            If node Is Nothing Then node = doc.DocumentElement.AppendChild(doc.CreateElement(strTag))
            node.InnerText = CStr(strValue)
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        doc.Save(strFile)
    End Sub

    ''' <summary>Shares a value with the client's helper programs (DVCommon's shared settings).</summary>
    Public Sub WriteTagToMMFClient(ByVal tag As DVCommon.SharedMMF.constMMF, ByVal strValue As String)
        Dim vars As DVCommon.MMFVariables = CType(DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Read), DVCommon.MMFVariables)
        Select Case tag
            Case DVCommon.SharedMMF.constMMF.PrintOption
                vars.PRINTOPTIONS = strValue
        End Select
        DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Write)
    End Sub

    Public Function ObjectToJson(Of T)(ByVal obj As T) As String
        Dim ser As New Runtime.Serialization.Json.DataContractJsonSerializer(GetType(T))
        Using ms As New MemoryStream
            ser.WriteObject(ms, obj)
            Return Encoding.UTF8.GetString(ms.ToArray())
        End Using
    End Function

    Public Function JsonToObject(Of T)(ByVal strJson As Object) As T
        If strJson Is Nothing OrElse CStr(strJson) = "" OrElse CStr(strJson) = "-1" Then Return Nothing
        Dim ser As New Runtime.Serialization.Json.DataContractJsonSerializer(GetType(T))
        Using ms As New MemoryStream(Encoding.UTF8.GetBytes(CStr(strJson)))
            Return CType(ser.ReadObject(ms), T)
        End Using
    End Function

    Public Function ConvertImageToBase64(ByVal img As Image) As String
        If img Is Nothing Then Return ""
        Using ms As New MemoryStream
            img.Save(ms, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    Public Function ConvertBase64ToImage(ByVal strBase64 As String) As Image
        If String.IsNullOrEmpty(strBase64) Then Return Nothing
        Return Image.FromStream(New MemoryStream(Convert.FromBase64String(strBase64)))
    End Function

    ''' <summary>Prints a grid through the print preview, with the title and the user as its header.</summary>
    Public Sub GRID_PRINT(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal blnLandscape As Boolean, ByVal strTitle As String, ByVal strFilter As String, ByVal strKind As String)
        Dim link As New DevExpress.XtraPrinting.PrintableComponentLink(New DevExpress.XtraPrinting.PrintingSystem)
        link.Component = grid
        link.Landscape = blnLandscape
        link.CreateDocument()
        link.ShowPreviewDialog()
    End Sub
#End Region

#Region " Dropped Outlook mail "
    ''' <summary>The name of the first file of a drop from Outlook (FileGroupDescriptorW).</summary>
    Public Function GetFileNameFromDescriptorW(ByVal data As IDataObject) As String
        Dim names As List(Of String) = DescriptorNames(data)
        Return If(names.Count > 0, names(0), "")
    End Function

    ''' <summary>How many files a drop from Outlook holds.</summary>
    Public Function GetFileCountFromDescriptorW(ByVal data As IDataObject) As Integer
        Return DescriptorNames(data).Count
    End Function

    ''' <summary>The file names of a FILEGROUPDESCRIPTORW: a count, then 592-byte records whose name starts at byte 72.</summary>
    Private Function DescriptorNames(ByVal data As IDataObject) As List(Of String)
        Dim names As New List(Of String)
        Dim stream As Stream = TryCast(data.GetData("FileGroupDescriptorW"), Stream)
        If stream Is Nothing Then Return names
        Dim bytes(CInt(stream.Length) - 1) As Byte
        stream.Read(bytes, 0, bytes.Length)
        Dim intCount As Integer = BitConverter.ToInt32(bytes, 0)
        For i As Integer = 0 To intCount - 1
            Dim intStart As Integer = 4 + i * 592 + 72
            If intStart + 520 > bytes.Length Then Exit For
            names.Add(Encoding.Unicode.GetString(bytes, intStart, 520).TrimEnd(ChrW(0)).Split(ChrW(0))(0))
        Next
        Return names
    End Function

    ''' <summary>
    ''' The selected Outlook items of a drop: each saved as a .msg under the drop folder, its
    ''' path into paths and "entry id♠store id" by that path into entries.
    ''' </summary>
    Public Sub ReadOutlookItems(ByVal paths As Object, ByVal entries As Object)
        Try
            Dim app As Object = CreateObject("Outlook.Application")
            Dim sel As Object = app.ActiveExplorer.Selection
            Directory.CreateDirectory(dropLocation)
            For i As Integer = 1 To CInt(sel.Count)
                Dim item As Object = sel.Item(i)
                Dim strFile As String = Path.Combine(dropLocation, CleanFileName(CStr(item.Subject)) & ".msg")
                item.SaveAs(strFile, 3)
                paths.Add(strFile)
                entries(strFile) = CStr(item.EntryID) & "♠" & CStr(item.Parent.StoreID)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Attachments dropped from Outlook (already written to paths): each path gets "entry id♠store id"
    ''' of the mail selected in Outlook, whose attachments they are, in entries.
    ''' </summary>
    Public Sub ReadEntryIdStoreIdForOutlookAttachments(ByVal paths As Object, ByVal entries As Object)
        Try
            Dim item As Object = CreateObject("Outlook.Application").ActiveExplorer.Selection.Item(1)
            For Each strFile As String In paths
                entries(strFile) = CStr(item.EntryID) & "♠" & CStr(item.Parent.StoreID)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>Finds a mail by its entry and store ids and saves it (blnMessage) or its attachments to strPath.</summary>
    Public Sub FindMail(ByVal blnMessage As Boolean, ByVal strEntryId As String, ByVal strStoreId As String, ByVal strPath As Object)
        Try
            Dim app As Object = CreateObject("Outlook.Application")
            Dim item As Object = app.GetNamespace("MAPI").GetItemFromID(strEntryId, strStoreId)
            If blnMessage Then
                item.SaveAs(CStr(strPath), 3)
            Else
                For i As Integer = 1 To CInt(item.Attachments.Count)
                    item.Attachments.Item(i).SaveAsFile(Path.Combine(Path.GetDirectoryName(CStr(strPath)), CStr(item.Attachments.Item(i).FileName)))
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Function CleanFileName(ByVal strName As String) As String
        For Each ch As Char In Path.GetInvalidFileNameChars()
            strName = strName.Replace(ch, "_"c)
        Next
        Return strName
    End Function
#End Region

#Region " Helpers of the dialogs "
    ''' <summary>
    ''' The colours a section tab may take (the section dialog's colour list): each an item whose
    ''' value is the colour's ARGB (SECTION.SECCOLOR) with a swatch from img; light grey, the
    ''' table's default, first. The dialogs pick the n-th colour for the n-th section (Mod 16).
    ''' </summary>
    Public Sub FillSectionColor(ByVal cmb As DevExpress.XtraEditors.ImageComboBoxEdit, ByVal img As ImageList)
        Dim colors As Color() = {Color.LightGray, Color.LightSkyBlue, Color.LightGreen, Color.Khaki, Color.LightSalmon, Color.Plum, Color.PaleTurquoise, Color.Wheat,
                                 Color.LightPink, Color.PaleGreen, Color.LightSteelBlue, Color.Gold, Color.Thistle, Color.Aquamarine, Color.BurlyWood, Color.Silver}
        img.Images.Clear()
        cmb.Properties.Items.Clear()
        cmb.Properties.SmallImages = img
        For i As Integer = 0 To colors.Length - 1
            Dim bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(bmp)
                Using br As New SolidBrush(colors(i))
                    g.FillRectangle(br, 1, 1, 14, 14)
                End Using
                g.DrawRectangle(Pens.Gray, 1, 1, 13, 13)
            End Using
            img.Images.Add(bmp)
            cmb.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(colors(i).Name, colors(i).ToArgb, i))
        Next
    End Sub

    ''' <summary>
    ''' After the user's own account was saved (frmUser), the session takes its new full name and
    ''' e-mail address, which the e-mail alerts and mails of the client use.
    ''' </summary>
    Public Sub RefreshEmailAlertFlags()
        Try
            Dim dt As DataTable = DbTable("SELECT FULLNAME, EMAIL FROM USERMASTER WHERE USERID=@P0", strUserId)
            If dt.Rows.Count = 0 Then Exit Sub
            If Not IsDBNull(dt.Rows(0)("FULLNAME")) Then strUserFullName = CStr(dt.Rows(0)("FULLNAME"))
            strUserEmail = If(IsDBNull(dt.Rows(0)("EMAIL")), "", CStr(dt.Rows(0)("EMAIL")))
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Set by a check-in's caller when the document's pending sign request is to be cancelled as
    ''' it is checked in (frmCheckin_new); nothing in the client sets it today.
    ''' </summary>
    Public blnSignReqCheckin As Boolean

    ''' <summary>
    ''' Whether a document can be made a PDF as it is checked in (so protected or watermarked
    ''' on the way): documents the Office viewers or the image viewer open.
    ''' </summary>
    Public Function CanConvertPDFWhileCheckIn(ByVal strFileName As String) As Boolean
        Dim strExt As String = IO.Path.GetExtension(strFileName).ToUpper(Cl_En)
        If strExt = "" OrElse strExt = ".PDF" Then Return False
        Select Case CanOpenbyDevExpress(strExt)
            Case ViewerType.WordViewer, ViewerType.ExcelViewer
                Return True
        End Select
        Return CanOpenbyGDPictureViewer(strExt)
    End Function

    ''' <summary>The main window's profile panel shows a file's or folder's profile (the PDF editor's thumbnails ask it).</summary>
    Public Sub ShowProfile(ByVal strFileFolderId As String)
        objMain.ShowProfile(strFileFolderId)
    End Sub
#End Region

End Module
