Imports System.IO
Imports System.Xml
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' The module every part shares: logging, window titles, the message table, culture, the shared
''' settings and state of the running program, the add-ins' document tables, and the helpers the
''' programs call from everywhere.
''' </summary>
Public Module ModMain

#Region " Declarations "
    ''' <summary>When True, handled errors are also shown to the user in a message box.</summary>
    Public show_error As Boolean = False

    ' Captions of the message boxes and windows of each program.
    Public strDVTitle As String = "ZenriMex"
    Public strDVCommonTitle As String = "ZenriMex"
    Public strDVTitleClient As String = "ZenriMex"
    Public strDVTitleLongClient As String = "ZenriMex Client"
    Public strDVTitleServer As String = "ZenriMex Server"
    Public strDVTitleLongServer As String = "ZenriMex Server Manager"
    Public strDVTitleWeb As String = "ZenriMex Web Manager"

    ''' <summary>The user's culture, and the one used for case-insensitive tests of names and extensions.</summary>
    Public Cl As CultureInfo = CultureInfo.CurrentCulture
    Public Cl_En As CultureInfo = New CultureInfo("en-US")

    ' The logged-in user, the user's settings and the database the program works on.
    Public strUserId As String
    Public objUserDefaults As MelranexBL.MelranexUserSettings.UserSettings
    ''' <summary>The program's database: a clsDBOperation (Firebird) or its SQL Server flavour clsSQLDBOperation.</summary>
    Public objDB As DBOperation.clsDBOperation
    Public connectionString As String
    Public strConnectMode As String
    Public DBName As String
    Public dbUserName As String
    Public dbPwd As String
    Public sqlInstanceName As String
    Public SApwd As String
    Public strDBVersion As String
    Public strSoftVersion As String
    Public strDocsLocation As String
    Public strskinname As String
    Public CpuId As String
    Public openVaultMainNodeName As String = "ZenriMex"

    ''' <summary>Parameter names and values handed to the stored procedure calls, filled by each caller.</summary>
    Public arrParam As ArrayList
    Public arrValue As ArrayList

    ''' <summary>The most rows the shared-folder list of an external user takes.</summary>
    Public Const MAX_SHAREDFOLDERLISTCOUNT As Integer = 10

    ' Licence and edition: they start unlicensed (a trial with no edition and no users bought).
    ' Only what the licence data says may change them.
    Public blnTrail As Boolean = True
    Public blnEnterpriseEdition As Boolean = False
    Public blnUltimate As Boolean = False
    Public blnSQLhandleByUS As Boolean = False
    Public strNoOfUsers As Integer = 0
    Public strNoOfUsers_External As Integer = 0
    Public strNoOfUsers_ReadOnly As Integer = 0

    ' Features shown only where the edition has them.
    Public ShowShareLink As Boolean = False
    Public ShowAllowWebAccess As Boolean = False
    Public ShowEmailCapture As Boolean = False
    Public ShowWorkFlow As Boolean = False
    Public ShowSharedSpace As Boolean = False
    Public ShowRetetion As Boolean = False

    ' The services the server manager starts and stops.
    Public docsGuard As New ServiceProcess.ServiceController("MelranexFileServer")
    Public docsIndexer As New ServiceProcess.ServiceController("ValreZa")
    Public docsOCR As New ServiceProcess.ServiceController("MelranexOCRSB")
    Public serFirebird As New ServiceProcess.ServiceController("FirebirdServerDefaultInstance")

    ' The Office add-ins: the host application, its major version, and the documents it holds
    ' (full local name -> the vault value of a checked-out or opened document).
    Public appVersion As Double
    Public objApplication As Object
    Public ArrCheckOutDocument As New Hashtable
    Public ArrOpenDocument As New Hashtable
    Public IsCheckinClick As Boolean = False
    Public blnCheckinClose As Boolean = False
    Public blnAttachent As Boolean = False
    Public blnOpenforview As Boolean = False
    Public blnOpenToView As Boolean = False
    Public dvfilenamepath As String = String.Empty
    Public save2DV As Boolean = False
    Public blnEnableLocalSave As Boolean = False
    Public blnSaveToLocal_fromImport As Boolean = False
    Public blnMSOfficeRmvLocalSave As Boolean = False
    Public blnMSOfficeSaveOverride As Boolean = False

    ' The state of the add-in's ribbon buttons and task-pane check boxes.
    Public IsbtnCheckin_enabled As Boolean = False
    Public IsbtnSave_enabled As Boolean = True
    Public IsbtnUndoCheckout_enabled As Boolean = False
    Public IsbtnSaveasNew_enabled As Boolean = False
    Public IsbtnDVSave_Enabled As Boolean = True
    Public IsbtnDVSaveAs_Enabled As Boolean = True
    Public IsbtnCheckout_enabled As Boolean = True
    Public IsbtnView_enabled As Boolean = True
    Public IsbtnPanel_enabled As Boolean = False
    Public IsckbProfile_checked As Boolean = False
    Public IsckbNotes_checked As Boolean = False
    Public IsckbDesc_checked As Boolean = False
    Public IsckbAll_checked As Boolean = False

    ''' <summary>The server name that the workflow mails link to (SERVERSETTINGS WEBHOST).</summary>
    Public hostname As String = ""

    Private xmlMessages As XmlDocument
    Private WaitDlgForm As Form
#End Region

#Region " Enums "
    ''' <summary>
    ''' Where an entry is logged from. The server side (the server manager, its services and the
    ''' mail jobs) writes the server log; EventLog goes to the system event log; every other
    ''' location writes the client log.
    ''' </summary>
    Public Enum LogLocation
        Client
        ClientLog
        ClientSide
        DVClient
        Both
        All
        Local
        LogFile
        FileOnly
        ErrorLog
        ErrorLogFile
        frmLogError
        DataBaseLogFile
        DBLOG
        DB
        FW
        File
        FileDetail
        onFileORFolder
        sourceCode
        Controls
        UC
        UILayer
        Devexpress
        General
        Runtime
        applevel
        Location
        User_Activity
        Workflow
        ProductionLog
        Server
        SchedulerService
        DvJobService
        clsEmail
        SQLServer
        EventLog
    End Enum

    ''' <summary>How the document viewer control loads its document.</summary>
    Public Enum DocLoadType
        ByDefault
        Connection
        Archive
        ByID
    End Enum

    ''' <summary>
    ''' Which viewer/converter a document type opens in. The word-processor, spreadsheet and PDF
    ''' kinds are named differently in different places; the names of one kind share its value.
    ''' </summary>
    Public Enum ViewerType
        None = 0
        Office = 1
        WordViewer = 1
        EditRTF = 1
        Word = 1
        Spreadsheet = 2
        ExcelViewer = 2
        EditSpreadSheet = 2
        Excel = 2
        PDFViewer = 3
        Pdf = 3
        OtherImages = 4
    End Enum

    ''' <summary>The state of the disc burner control: idle, or writing.</summary>
    Public Enum MediaAVailability
        None = 0
        MediaBusy = 1
    End Enum

    Public Enum FileOpenMode
        ADD
        EDIT
    End Enum

    Public Enum EmailFileOpenMode
        ADD
        EDIT
    End Enum
#End Region

#Region " Logging "
    ''' <summary>The log file the entries of a location go to.</summary>
    Public Function LogFilePath(ByVal location As LogLocation) As String
        Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex")
        Select Case location
            Case LogLocation.Server, LogLocation.SchedulerService, LogLocation.DvJobService, LogLocation.clsEmail, LogLocation.SQLServer, LogLocation.EventLog
                Return Path.Combine(strFolder, "DVServer_Log.log")
            Case Else
                Return Path.Combine(strFolder, "DVClient_Log.log")
        End Select
    End Function

    ''' <summary>
    ''' Appends a time-stamped line to a log file; a file past 1 MB is started afresh. Logging
    ''' never throws: its own failures are swallowed.
    ''' </summary>
    Private Sub AppendLog(ByVal strFile As String, ByVal action As String)
        Dim sw As StreamWriter = Nothing
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(strFile))
            If File.Exists(strFile) AndAlso New FileInfo(strFile).Length > 1000000 Then
                File.Delete(strFile)
            End If
            SyncLock GetType(ModMain)
                sw = File.AppendText(strFile)
                sw.WriteLine("[" & Now.ToString(Cl_En) & "] " & action)
                sw.Close()
                sw = Nothing
            End SyncLock
        Catch ex As Exception
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try
    End Sub

    ''' <summary>Writes a line to the client log.</summary>
    Public Sub WriteLog(ByVal action As String)
        AppendLog(LogFilePath(LogLocation.Client), action)
    End Sub

    ''' <summary>Writes a line to the server log.</summary>
    Public Sub WriteLogServer(ByVal action As String)
        AppendLog(LogFilePath(LogLocation.Server), action)
    End Sub

    ''' <summary>Logs an exception under the location it happened in.</summary>
    Public Sub WriteLogError(Optional ByVal location As LogLocation = LogLocation.Client, Optional ByVal ex As Exception = Nothing)
        Dim strText As String = "[" & location.ToString & "] " & If(ex Is Nothing, "", ex.ToString)
        If location = LogLocation.EventLog Then
            Try
                EventLog.WriteEntry(strDVTitleServer, strText, EventLogEntryType.Error)
                Exit Sub
            Catch exLog As Exception
            End Try
        End If
        AppendLog(LogFilePath(location), strText)
    End Sub

    ''' <summary>Logs an exception of the client.</summary>
    Public Sub WriteLogError(ByVal ex As Exception)
        WriteLogError(LogLocation.Client, ex)
    End Sub
#End Region

#Region " Messages "
    ''' <summary>
    ''' The text of a message code from the embedded message table (msgDVCommon.xml). Where the
    ''' table gives a code its own text in the calling program (a message with the program's root
    ''' namespace) or class (its full name; the caller of the program's own Message that hands on
    ''' here), that text is taken. A code the table does not hold is logged and gives Nothing.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Message(ByVal tag As String) As String
        Try
            SyncLock GetType(ModMain)
                If xmlMessages Is Nothing Then
                    Dim doc As New XmlDocument
                    Using stream As Stream = GetType(ModMain).Assembly.GetManifestResourceStream("DVCommon.msgDVCommon.xml")
                        doc.Load(stream)
                    End Using
                    xmlMessages = doc
                End If
            End SyncLock
            Dim strCaller As String = ""
            Dim callerFrame As New StackFrame(1)
            If callerFrame.GetMethod().Name = "Message" Then callerFrame = New StackFrame(2)
            Dim callerType As Type = callerFrame.GetMethod().DeclaringType
            If callerType IsNot Nothing AndAlso callerType.Namespace IsNot Nothing Then
                strCaller = callerType.Namespace.Split("."c)(0)
            End If
            Dim strText As String = Nothing
            For Each node As XmlElement In xmlMessages.DocumentElement.SelectNodes("message")
                If node.GetAttribute("code") = tag Then
                    If node.GetAttribute("namespace") = strCaller OrElse (callerType IsNot Nothing AndAlso node.GetAttribute("namespace") = callerType.FullName) Then
                        Return node.InnerText
                    ElseIf Not node.HasAttribute("namespace") Then
                        strText = node.InnerText
                    End If
                End If
            Next
            If strText IsNot Nothing Then Return strText
            WriteLog("Message: no text for code " & tag)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return Nothing
    End Function
#End Region

#Region " Forms and cursor "
    ''' <summary>Gives a form the application icon (embedded AppIcon.ico).</summary>
    Public Sub LoadApplicationIcon(ByVal frm As Form)
        Try
            Using stream As Stream = GetType(ModMain).Assembly.GetManifestResourceStream("DVCommon.AppIcon.ico")
                frm.Icon = New Icon(stream)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Public Sub WaitCursor()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub DefaultCursorSB()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows a small "please wait" window with the given text over the work in progress, until
    ''' WaitDialogFormClose. Without a text only the wait cursor is shown.
    ''' </summary>
    Public Sub WaitDialogFrm(Optional ByVal strContain As String = Nothing, Optional ByVal parentForms As Form = Nothing)
        Try
            WaitDialogFormClose()
            Cursor.Current = Cursors.WaitCursor
            If strContain <> "" Then
                WaitDlgForm = New Form
                WaitDlgForm.FormBorderStyle = FormBorderStyle.FixedToolWindow
                WaitDlgForm.ControlBox = False
                WaitDlgForm.ShowInTaskbar = False
                WaitDlgForm.Text = strDVTitleClient
                WaitDlgForm.Size = New Size(strContain.Length + 200, 75)
                Dim lbl As New Label
                lbl.Dock = DockStyle.Fill
                lbl.TextAlign = ContentAlignment.MiddleCenter
                lbl.Text = strContain & vbNewLine & "Please wait..."
                WaitDlgForm.Controls.Add(lbl)
                If parentForms IsNot Nothing Then
                    WaitDlgForm.StartPosition = FormStartPosition.CenterParent
                    WaitDlgForm.Show(parentForms)
                Else
                    WaitDlgForm.StartPosition = FormStartPosition.CenterScreen
                    WaitDlgForm.Show()
                End If
                WaitDlgForm.Refresh()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Closes the wait window, if one is open, and puts the cursor back.</summary>
    Public Sub WaitDialogFormClose(Optional ByVal blnClose As Boolean = False)
        Try
            Cursor.Current = Cursors.Default
            If WaitDlgForm Is Nothing Then
                Exit Sub
            End If
            If Not WaitDlgForm.IsDisposed Then
                WaitDlgForm.Close()
                WaitDlgForm.Dispose()
            End If
            WaitDlgForm = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region " Encryption "
    ''' <summary>
    ''' Encrypts a value with a key (its pass phrase); an empty key or a placeholder means the
    ''' suite's shared key. The other parts of the key set are the shared ones.
    ''' </summary>
    Public Function EncryptString(ByVal strText As String, Optional ByVal strKey As String = "") As String
        Return Encrypt(strText, KeyPart(strKey, SharedPassPhrase), SharedSaltValue, SharedHashAlgorithm, SharedPasswordIterations, SharedInitVector, SharedKeySize)
    End Function

    ''' <summary>
    ''' The plain text of a value EncryptString gave with the same key. blnDecrypted tells whether
    ''' it could be decrypted; a wrong key or a damaged value gives "".
    ''' </summary>
    Public Function DecryptString(ByVal strText As String, Optional ByVal strKey As String = "", Optional ByRef blnDecrypted As Boolean = False) As String
        Dim strPlain As String = Nothing
        If Not String.IsNullOrEmpty(strText) Then
            strPlain = Decrypt(strText, KeyPart(strKey, SharedPassPhrase), SharedSaltValue, SharedHashAlgorithm, SharedPasswordIterations, SharedInitVector, SharedKeySize)
        End If
        blnDecrypted = strPlain IsNot Nothing
        Return If(strPlain, "")
    End Function
#End Region

#Region " Office add-ins "
    ''' <summary>Adds a document to a table, or gives it the new value when it is already there.</summary>
    Public Sub AddHashTableData(ByVal table As Hashtable, ByVal key As String, ByVal value As Object)
        Try
            If table.ContainsKey(key) Then
                table(key) = value
            Else
                table.Add(key, value)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Drops a document from a table; with blnDeleteFile its local file is deleted too.</summary>
    Public Sub RemoveHashTableData(ByVal table As Hashtable, ByVal key As String, ByVal blnDeleteFile As Boolean)
        Try
            If table.ContainsKey(key) Then
                table.Remove(key)
            End If
            If blnDeleteFile AndAlso File.Exists(key) Then
                File.SetAttributes(key, FileAttributes.Normal)
                File.Delete(key)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ' The local copies of vault documents are listed in files under the user's application data.
    ' The ones opened to view pair the document id with its local path: <FILES><FILE ID="..."
    ' PATH="..."/></FILES>. The checked-out ones are in COStatusSB.XML, as the client's auto-save
    ' (clsHandleFileEvent) reads it: an element named by the document id, its text the local path.
    Private Function ListFile(ByVal strName As String) As String
        Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex"), strName)
    End Function

    Private Function LoadList(ByVal strFile As String) As XmlDocument
        Dim doc As New XmlDocument
        If File.Exists(strFile) Then
            doc.Load(strFile)
        Else
            doc.AppendChild(doc.CreateElement("FILES"))
        End If
        Return doc
    End Function

    Private Sub SaveList(ByVal doc As XmlDocument, ByVal strFile As String)
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        doc.Save(strFile)
    End Sub

    Private Sub AddToList(ByVal strFile As String, ByVal strId As String, ByVal strLocalPath As String)
        Try
            SyncLock GetType(ModMain)
                Dim doc As XmlDocument = LoadList(strFile)
                For Each node As XmlElement In doc.DocumentElement.SelectNodes("FILE")
                    If node.GetAttribute("ID") = strId OrElse String.Equals(node.GetAttribute("PATH"), strLocalPath, StringComparison.OrdinalIgnoreCase) Then
                        doc.DocumentElement.RemoveChild(node)
                    End If
                Next
                Dim item As XmlElement = doc.CreateElement("FILE")
                item.SetAttribute("ID", strId)
                item.SetAttribute("PATH", strLocalPath)
                doc.DocumentElement.AppendChild(item)
                SaveList(doc, strFile)
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Function FindInList(ByVal strFile As String, ByVal strLocalPath As String) As String
        Try
            If Not File.Exists(strFile) Then Return Nothing
            SyncLock GetType(ModMain)
                For Each node As XmlElement In LoadList(strFile).DocumentElement.SelectNodes("FILE")
                    If String.Equals(node.GetAttribute("PATH"), strLocalPath, StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(node.GetAttribute("PATH"), RemovePeriodFromFolderName(strLocalPath), StringComparison.OrdinalIgnoreCase) Then
                        Return node.GetAttribute("ID")
                    End If
                Next
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>Records a document checked out to a local path.</summary>
    Public Sub AddCheckOutXML(ByVal strFileId As String, ByVal strLocalPath As String)
        RemoveCheckOutXML(strFileId)
        Try
            SyncLock GetType(ModMain)
                Dim strFile As String = ListFile("COStatusSB.XML")
                Dim doc As XmlDocument = LoadList(strFile)
                doc.DocumentElement.AppendChild(doc.CreateElement(strFileId)).InnerText = strLocalPath
                SaveList(doc, strFile)
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Forgets the checked-out copy of a document (after check-in or undo checkout).</summary>
    Public Sub RemoveCheckOutXML(ByVal strFileId As String)
        Try
            SyncLock GetType(ModMain)
                Dim strFile As String = ListFile("COStatusSB.XML")
                If Not File.Exists(strFile) Then Exit Sub
                Dim doc As XmlDocument = LoadList(strFile)
                For Each node As XmlNode In doc.DocumentElement.SelectNodes(strFileId)
                    doc.DocumentElement.RemoveChild(node)
                Next
                SaveList(doc, strFile)
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Records a document copied to a local path to be viewed.</summary>
    Public Sub AddViewFileXML(ByVal strLocalPath As String, ByVal strFileId As String)
        AddToList(ListFile("ViewFiles.xml"), strFileId, strLocalPath)
    End Sub

    ''' <summary>The id of the document checked out to this local path; Nothing when it is not one.</summary>
    Public Function FindXMlText(ByVal strLocalPath As String) As String
        Try
            Dim strFile As String = ListFile("COStatusSB.XML")
            If Not File.Exists(strFile) Then Return Nothing
            SyncLock GetType(ModMain)
                For Each node As XmlNode In LoadList(strFile).DocumentElement.ChildNodes
                    If String.Equals(node.InnerText, strLocalPath, StringComparison.OrdinalIgnoreCase) OrElse
                       String.Equals(node.InnerText, RemovePeriodFromFolderName(strLocalPath), StringComparison.OrdinalIgnoreCase) Then
                        Return node.Name
                    End If
                Next
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>The id of the document viewed at this local path; Nothing when it is not one.</summary>
    Public Function FindViewFileXmlValue(ByVal strLocalPath As String) As String
        Return FindInList(ListFile("ViewFiles.xml"), strLocalPath)
    End Function

    ''' <summary>
    ''' True when the client is running and a user is logged in, as the add-ins need before every
    ''' vault action. When the client is not running, blnAsk offers to start it and then waits up
    ''' to 30 seconds for the login; without blnAsk the answer is just False.
    ''' </summary>
    Public Function check_DV_Before(Optional ByVal blnAsk As Boolean = True) As Boolean
        Try
            Dim blnRunning As Boolean = Process.GetProcessesByName("dvClient").Length > 0
            If Not blnRunning Then
                If Not blnAsk Then Return False
                If MsgBox(strDVTitleClient & " needs to be running to do this. Do you want to start it?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, strDVTitleClient) <> MsgBoxResult.Yes Then
                    Return False
                End If
                Dim strAppPath As String = CStr(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("AppPath"))
                Process.Start(Path.Combine(strAppPath, "dvClient.exe"), "A")
            ElseIf IsLoggedIn() OrElse Not blnAsk Then
                Return IsLoggedIn()
            End If
            Dim tmEnd As Date = Now.AddSeconds(30)
            Do While Now < tmEnd
                If IsLoggedIn() Then Return True
                Threading.Thread.Sleep(500)
                Application.DoEvents()
            Loop
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>The client writes LIn = True to the user's registry while a user is logged in.</summary>
    Private Function IsLoggedIn() As Boolean
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False)
        Return key IsNot Nothing AndAlso CStr(key.GetValue("LIn")) = "True"
    End Function

    ''' <summary>
    ''' A mail's subject made fit for a file name: each of the nine characters Windows forbids in
    ''' file names becomes a space, so "Re: a/b?" becomes "Re  a b " (the Outlook add-in's file names).
    ''' </summary>
    Public Function changeString(ByVal strName As String) As String
        Try
            For Each ch As String In {"\", "/", ":", "*", "?", "<", ">", "|", """"}
                strName = Replace(strName, ch, " ")
            Next
            Return strName
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return strName
        End Try
    End Function
#End Region

#Region " Server manager "
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean

    ''' <summary>Frees what the process no longer uses; on Windows its working set is trimmed too.</summary>
    Public Sub OptimizeMemory()
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, -1, -1)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The number of named users created (not deleted, not read-only), the system user left out.</summary>
    Public Function noUserCreated() As Integer
        Return CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1' AND USERTYPE=0 AND READONLYUSER=0 AND USERID<>'UR0000'", False))
    End Function

    ''' <summary>The number of read-only users created.</summary>
    Public Function noReadOnlyUserCreated() As Integer
        Return CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1' AND USERTYPE=0 AND READONLYUSER=1 AND USERID<>'UR0000'", False))
    End Function

    ''' <summary>The number of external users created.</summary>
    Public Function noExternalUserCreated() As Integer
        Return CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM EXTERNALUSER WHERE DELFLAG='1'", False))
    End Function

    ''' <summary>
    ''' Points a directory searcher (made when Nothing) at the Active Directory the server is set up
    ''' with (ADDomain, ADServer, ADPort, ADUser, ADPwd under HKLM\Software\Melranex\DVSB\Server)
    ''' and binds to it; False when the directory cannot be reached.
    ''' </summary>
    Public Function GetActiveDirectoryUser(ByRef searcher As DirectoryServices.DirectorySearcher) As Boolean
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False)
            Dim strDomain As String = CStr(key.GetValue("ADDomain", ""))
            Dim strPath As String = "LDAP://" & CStr(key.GetValue("ADServer", "")) & ":" & CStr(key.GetValue("ADPort", "389")) & "/DC=" & strDomain.Replace(".", ",DC=")
            Dim entry As New DirectoryServices.DirectoryEntry(strPath, CStr(key.GetValue("ADUser", "")), DecryptString(CStr(key.GetValue("ADPwd", ""))))
            Dim objBind As Object = entry.NativeObject
            If searcher Is Nothing Then
                searcher = New DirectoryServices.DirectorySearcher
            End If
            searcher.SearchRoot = entry
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>Before a restore: stops the file server and the indexer so no file is in use.</summary>
    Public Sub RestoreOptimization_StopService()
        For Each service As ServiceProcess.ServiceController In New ServiceProcess.ServiceController() {docsGuard, docsIndexer}
            Try
                service.Refresh()
                If service.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    service.Stop()
                    service.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(2))
                End If
            Catch ex As Exception
                WriteLogServer(ex.ToString)
            End Try
        Next
    End Sub

    ''' <summary>After a restore: starts the indexer and the file server again.</summary>
    Public Sub RestoreOptimization_StartService()
        For Each service As ServiceProcess.ServiceController In New ServiceProcess.ServiceController() {docsIndexer, docsGuard}
            Try
                service.Refresh()
                If service.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    service.Start()
                    service.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromMinutes(2))
                End If
            Catch ex As Exception
                WriteLogServer(ex.ToString)
            End Try
        Next
    End Sub
#End Region

#Region " Strings, dates and files "
    ''' <summary>True when StrValue holds any one character of Pattern.</summary>
    Public Function Checkstring(ByVal StrValue As String, ByVal Pattern As String) As Boolean
        Try
            For Each ch As Char In Pattern
                If StrValue.IndexOf(ch) >= 0 Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function IsValidEmailAddress(ByVal strEmail As String) As Boolean
        Return Regex.IsMatch(strEmail, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    ''' <summary>
    ''' For a KeyPress handler of a phone-number box: True (the key is refused) unless it is a
    ''' digit, a phone sign (+ - ( ) space) or a control key.
    ''' </summary>
    Public Function IsPhoneNumber(ByVal KeyChar As Char) As Boolean
        If Char.IsDigit(KeyChar) OrElse Char.IsControl(KeyChar) OrElse "+-() ".IndexOf(KeyChar) >= 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Windows drops the periods that end a folder name, so every folder part of a path loses
    ''' its trailing periods; the last part (the file name) keeps them.
    ''' </summary>
    Public Function RemovePeriodFromFolderName(ByVal strPath As String) As String
        Try
            Dim parts() As String = strPath.Split("\"c)
            For i As Integer = 0 To parts.Length - 2
                If parts(i) <> "." AndAlso parts(i) <> ".." Then
                    parts(i) = parts(i).TrimEnd("."c)
                End If
            Next
            Return String.Join("\", parts)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return strPath
        End Try
    End Function

    ''' <summary>A vault path as a path under a local folder: no leading separator, folder parts cleaned.</summary>
    Public Function GetSubstringFileFolderPath(ByVal strPath As String) As String
        Return RemovePeriodFromFolderName(strPath.TrimStart("\"c))
    End Function

    ''' <summary>A date value as stored in the index values: MM/dd/yyyy.</summary>
    Public Function String_to_Date(ByVal value As Object) As String
        Try
            Return CDate(value).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return value.ToString
        End Try
    End Function

    ''' <summary>An 8-byte content hash, used to find duplicate documents.</summary>
    Public Function GetHash(ByVal content As Byte()) As Byte()
        Using sha As SHA256 = SHA256.Create()
            Dim full() As Byte = sha.ComputeHash(content)
            Dim result(7) As Byte
            Array.Copy(full, result, 8)
            Return result
        End Using
    End Function

    Public Function GetHash(ByVal content As String) As Byte()
        Return GetHash(Encoding.UTF8.GetBytes(content))
    End Function

    ''' <summary>The viewer a file extension (upper case, with its period) opens in.</summary>
    Public Function CanOpenbyDevExpress(ByVal strExtension As String) As ViewerType
        Select Case strExtension.ToUpper(Cl_En)
            Case ".RTF", ".DOC", ".DOCX", ".DOCM", ".MHT", ".HTML", ".HTM", ".ODT", ".EPUB", ".TXT", ".LOG", ".INI", ".SQL", ".CONFIG", ".XML"
                Return ViewerType.Office
            Case ".XLS", ".XLSX", ".XLSM", ".CSV"
                Return ViewerType.Spreadsheet
            Case ".PDF"
                Return ViewerType.PDFViewer
            Case ".JPG", ".JPEG", ".BMP", ".PNG", ".GIF", ".TIF", ".TIFF"
                Return ViewerType.OtherImages
            Case Else
                Return ViewerType.None
        End Select
    End Function

    ''' <summary>
    ''' The vault path of a file or folder as "idpath>namepath" (procedure GETPATH); "FALSE>FALSE"
    ''' when it has none or the lookup fails (the callers look for "FALSE" in it).
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String, Optional ByVal strState As String = "N") As String
        Dim reader As IDataReader = Nothing
        Dim arrPathParam As New ArrayList
        Dim arrPathValue As New ArrayList
        GetPath = "FALSE>FALSE"
        Try
            arrPathParam.Add("FID")
            arrPathValue.Add(filefolderid)
            arrPathParam.Add("STATE")
            arrPathValue.Add(strState)
            reader = objDB.storeProcedureReader("GETPATH", arrPathParam, arrPathValue)
            If reader.Read() AndAlso Not IsDBNull(reader(0)) AndAlso reader(0).ToString <> "" Then
                GetPath = reader(0).ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try
    End Function

    ''' <summary>Deletes a folder with everything in it, read-only files too.</summary>
    Public Sub DeleteFolder(ByVal dirName As String)
        Try
            Dim dir As New DirectoryInfo(dirName)
            For Each subdir As DirectoryInfo In dir.GetDirectories()
                DeleteFolder(subdir.FullName)
            Next
            For Each fl As FileInfo In dir.GetFiles()
                fl.Attributes = FileAttributes.Normal
                fl.Delete()
            Next
            dir.Attributes = FileAttributes.Normal
            dir.Delete()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>A SQL Server connection string from its parts; an empty or missing part is left out.</summary>
    Public Function GetSQLConnectionStringBuilder(ByVal DataSource As String, ByVal UserID As String, ByVal Password As String, ByVal InitialCatalog As String,
                                                  Optional ByVal PersistSecurityInfo As String = Nothing, Optional ByVal MultipleActiveResultSets As String = Nothing,
                                                  Optional ByVal ApplicationName As String = Nothing, Optional ByVal ConnectTimeout As String = Nothing,
                                                  Optional ByVal Pooling As String = Nothing) As String
        Dim builder As New SqlClient.SqlConnectionStringBuilder
        builder.DataSource = DataSource
        builder.UserID = UserID
        builder.Password = Password
        builder.InitialCatalog = InitialCatalog
        If PersistSecurityInfo <> "" Then builder.PersistSecurityInfo = CBool(PersistSecurityInfo)
        If MultipleActiveResultSets <> "" Then builder.MultipleActiveResultSets = CBool(MultipleActiveResultSets)
        If ApplicationName <> "" Then builder.ApplicationName = ApplicationName
        If ConnectTimeout <> "" Then builder.ConnectTimeout = CInt(ConnectTimeout)
        If Pooling <> "" Then builder.Pooling = CBool(Pooling)
        Return builder.ConnectionString
    End Function
#End Region

End Module
