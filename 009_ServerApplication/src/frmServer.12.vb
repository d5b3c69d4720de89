Imports System.IO
Imports System.ServiceProcess
Imports System.IO.MemoryMappedFiles
Imports System.Net.NetworkInformation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports Microsoft.Win32
Imports Microsoft.Win32.TaskScheduler

''' <summary>
''' The start of the server manager and the routines its pages call: login, tray icon, the
''' page tree, the services, and the loaders of the pages' lists.
''' </summary>
Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>How the console is connected: logged in, or logged off (only the tray and the alert view).</summary>
    Public Enum connMode
        ServerLogin = 1
        ServerLogOff = 3
    End Enum

    ''' <summary>The services the console starts and stops.</summary>
    Public Enum Service
        FileServer
        OCRService
        Misc_Service
        DocsAlert
        SQL_Server
        EmailCapture
    End Enum

    Private Const ServerKey As String = "Software\Melranex\DVSB\Server"

    ''' <summary>Held while the console runs, so a second start finds it and stops.</summary>
    Friend Shared mmf As MemoryMappedFile
    ''' <summary>Set by a start that logs in from the remembered password: the window stays in the tray.</summary>
    Friend Shared blnSilent As Boolean

    ''' <summary>The prefix of the Task Scheduler task that runs a data-export job.</summary>
    Friend Const DataExportJobPrefix As String = "ZenriMex Data Export - "

    Private dtGroups As DataTable

#Region "Start"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True when another console already runs on this machine: the shared map exists, or (where
    ''' maps are not shared between processes, as under Mono) the console whose process id the
    ''' temp folder's dvSvrMgr.pid holds still runs. Otherwise this console takes both.
    ''' </summary>
    Public Shared Function IsAlreadyRunning() As Boolean
        Try
            Dim strPidFile As String = Path.Combine(Path.GetTempPath(), "dvSvrMgr.pid")
            Dim intPid As Integer
            If File.Exists(strPidFile) AndAlso Integer.TryParse(File.ReadAllText(strPidFile).Trim, intPid) AndAlso intPid <> Process.GetCurrentProcess().Id Then
                Try
                    If Not Process.GetProcessById(intPid).HasExited Then Return True
                Catch ex As ArgumentException
                    ' No such process: the file was left by a console that ended.
                End Try
            End If
            mmf = MemoryMappedFile.CreateNew("dvSvrMgr", 1)
            File.WriteAllText(strPidFile, Process.GetCurrentProcess().Id.ToString)
            Return False
        Catch ex As IOException
            Return True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub frmServer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleLongServer
            dvpNotifyIcon.Icon = Me.Icon
            ServerLogin(True)
            If strConnectMode = connMode.ServerLogOff Then
                showtab_change(False, "ALERT")
            Else
                showNotifyIcon()
                showtab_change(True, "SERVER")
            End If
            ServiceControll()
            service_status()
            lblusercount.Text = userLoggedInCount()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the server key into the program's shared settings: the database and its login (the
    ''' connection string, also the business layer's), the documents folder (Docs under the data
    ''' folder DocsLocation, which also holds Tab with the database and Idx Data), whether this installation runs the database
    ''' server (InstallDBbyUs), the skin (stored again on exit), and the software's and database's
    ''' version. Nothing when the key is missing.
    ''' </summary>
    Public Shared Function ReadServerKey() As RegistryKey
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
        If key Is Nothing Then Return Nothing
        sqlInstanceName = CStr(key.GetValue("SQLInstanceName", "localhost"))
        DBName = CStr(key.GetValue("DBName", "DVSB"))
        dbUserName = CStr(key.GetValue("DBUser", "DVSBSA"))
        dbPwd = DecryptString(CStr(key.GetValue("DBpwd", "")))
        strDocsLocation = CStr(key.GetValue("DocsLocation", "")) & "Docs"
        blnSQLhandleByUS = CStr(key.GetValue("InstallDBbyUs", "False")).ToUpper(Cl_En) = "TRUE"
        strskinname = CStr(key.GetValue("skin", "Default Style"))
        connectionString = GetSQLConnectionStringBuilder(CStr(key.GetValue("Server", "localhost")), dbUserName, dbPwd, DBName)
        MelranexBL.mainmodule.ConnectionString = connectionString
        strSoftVersion = My.Application.Info.Version.ToString(2)
        strDBVersion = strSoftVersion
        Return key
    End Function

    ''' <summary>
    ''' Connects to the database named under the server key and asks for the administrator's login.
    ''' At the start (blnStart) a remembered login (RemPass) is taken without asking. A cancelled
    ''' or failed login leaves the console logged off.
    ''' </summary>
    Public Sub ServerLogin(ByVal blnStart As Boolean)
        Try
            Dim key As RegistryKey = ReadServerKey()
            If key Is Nothing Then
                strConnectMode = connMode.ServerLogOff
                Exit Sub
            End If
            If objDB Is Nothing OrElse Not objDB.blnConOpen Then
                objDB = New DBOperation.clsSQLDBOperation(connectionString)
            End If
            If Not objDB.blnConOpen Then
                WriteLogServer(If(objDB.firebirdException Is Nothing, "", objDB.firebirdException.ToString))
                strConnectMode = connMode.ServerLogOff
                Exit Sub
            End If
            If blnStart AndAlso CStr(key.GetValue("RemPass", "False")) = "True" AndAlso CStr(key.GetValue("RemUser", "")) <> "" Then
                strUserId = CStr(key.GetValue("RemUser", ""))
                blnSilent = True
                strConnectMode = connMode.ServerLogin
                Exit Sub
            End If
            Using frm As New frmUserInformation
                frm.Text = strDVTitleServer
                Do
                    If frm.ShowDialog() <> DialogResult.OK Then
                        strConnectMode = connMode.ServerLogOff
                        Exit Sub
                    End If
                    Dim strUid As String = CheckLogin(frm.txtUserName.Text.Trim, frm.txtPassword.Text)
                    If strUid <> "" Then
                        strUserId = strUid
                        strConnectMode = connMode.ServerLogin
                        Dim wkey As RegistryKey = Registry.LocalMachine.CreateSubKey(ServerKey)
                        wkey.SetValue("RemPass", frm.chkRemember.Checked.ToString)
                        wkey.SetValue("RemUser", If(frm.chkRemember.Checked, strUid, ""))
                        Exit Sub
                    End If
                    XtraMessageBox.Show(Message("LG1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Loop
            End Using
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            strConnectMode = connMode.ServerLogOff
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The id of the active administrator (group GR0001) with this name and password; "" when there is none.</summary>
    Public Shared Function CheckLogin(ByVal strUserName As String, ByVal strPassword As String) As String
        Dim arrNames As New ArrayList From {"USERNAME"}
        Dim arrValues As New ArrayList From {strUserName}
        Dim dt As DataTable = objDB.storeProcedureDataTable("SERVERLOGIN", arrNames, arrValues)
        For Each row As DataRow In dt.Rows
            Dim strStored As String = If(IsDBNull(row("PASSWARD")), "", CStr(row("PASSWARD")))
            If strStored = EncryptString(strPassword) OrElse DecryptString(strStored) = strPassword Then
                Return CStr(row("USERID"))
            End If
        Next
        Return ""
    End Function

    ''' <summary>Shows the tray icon with the logged-in text.</summary>
    Private Sub showNotifyIcon()
        dvpNotifyIcon.Visible = True
        dvpNotifyIcon.Text = strDVTitleServer
        popLogOutIn.Caption = My.Resources.frmServer_popLogOutIn_Caption
    End Sub

    ''' <summary>
    ''' Sets the tray icon and the log-in/log-out caption of its menu after the connection state,
    ''' and the tooltip after the state of the file server.
    ''' </summary>
    Private Sub RefreshIcon()
        Try
            dvpNotifyIcon.Icon = Me.Icon
            If strConnectMode = connMode.ServerLogOff Then
                popLogOutIn.Caption = My.Resources.frmServer_popLogOutIn_Caption_LogIn
            Else
                popLogOutIn.Caption = My.Resources.frmServer_popLogOutIn_Caption
                dvpNotifyIcon.Text = strDVTitleServer & " - " & If(chkServices("fileserver"), My.Resources.ServiceStatus_Running, My.Resources.ServiceStatus_Stopped)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Logged in (blnShow) every page is open; logged off only the services page can be used. The
    ''' tag names the page to show first: SERVER/SQL/ALERT show the services page.
    ''' </summary>
    Private Sub showtab_change(ByVal blnShow As Boolean, ByVal strTag As String)
        Try
            For Each page As DevExpress.XtraTab.XtraTabPage In tcServer.TabPages
                page.PageEnabled = blnShow OrElse CStr(page.Tag) = "SERVICE"
            Next
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In trvleft.Nodes
                EnableNode(node, blnShow)
            Next
            Select Case strTag
                Case "SERVER", "SQL", "ALERT", "OCR", "MISC", "EMAIL"
                    tcServer.SelectedTabPage = tpService
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>Logged off the tree keeps the Services node and its group, Server (a hidden group hides its nodes).</summary>
    Private Sub EnableNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal blnShow As Boolean)
        If CStr(node.Tag) <> "SERVICE" AndAlso CStr(node.Tag) <> "SERVER" Then node.Visible = blnShow
        For Each child As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
            EnableNode(child, blnShow)
        Next
    End Sub

    ''' <summary>The tree on the left picks the page with the node's tag.</summary>
    Private Sub trvleft_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvleft.FocusedNodeChanged
        Try
            If e.Node Is Nothing OrElse e.Node.Tag Is Nothing Then Exit Sub
            For Each page As DevExpress.XtraTab.XtraTabPage In tcServer.TabPages
                If CStr(page.Tag) = CStr(e.Node.Tag) Then
                    If page.PageEnabled Then tcServer.SelectedTabPage = page
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub
    ''' <summary>The e-mail log's export button opens its menu of formats under it.</summary>
    Private Sub btnExportLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportLog.Click
        popExportLog.ShowPopup(btnExportLog.PointToScreen(New Point(0, btnExportLog.Height)))
    End Sub

    ''' <summary>A double click on the tray icon opens the console, as its Open item does.</summary>
    Private Sub dvpNotifyIcon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dvpNotifyIcon.DoubleClick
        popOpen.PerformClick()
    End Sub
#End Region

#Region "Services"
    ''' <summary>The service controller for the short key the service rows use.</summary>
    Private Shared Function ServiceOf(ByVal strKey As String) As ServiceController
        Select Case strKey.ToLower(Cl_En)
            Case "fileserver" : Return docsGuard
            Case "ocrservice" : Return docsOCR
            Case "miscservice" : Return New ServiceController("MelranexJobs")
            Case "alertservices" : Return New ServiceController("MelranexAlerts")
            Case "sqlservices" : Return New ServiceController("MSSQL$MELRANEX")
            Case "emailcap" : Return New ServiceController("MelranexEmailCapture")
        End Select
        Return Nothing
    End Function

    Private Shared Function ServiceOf(ByVal type As Service) As ServiceController
        Select Case type
            Case Service.FileServer : Return ServiceOf("fileserver")
            Case Service.OCRService : Return ServiceOf("ocrservice")
            Case Service.Misc_Service : Return ServiceOf("miscservice")
            Case Service.DocsAlert : Return ServiceOf("alertservices")
            Case Service.SQL_Server : Return ServiceOf("sqlservices")
            Case Else : Return ServiceOf("emailcap")
        End Select
    End Function

    ''' <summary>True when the service of that key runs; a service that can't be reached counts as stopped.</summary>
    Public Shared Function chkServices(ByVal strKey As String) As Boolean
        Try
            Dim svc As ServiceController = ServiceOf(strKey)
            svc.Refresh()
            Return svc.Status = ServiceControllerStatus.Running
        Catch ex As Exception
            WriteLogServer(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Starts the service and waits up to a minute for it to run.</summary>
    Private Sub Start_Service(ByVal type As Service)
        Try
            Dim svc As ServiceController = ServiceOf(type)
            svc.Refresh()
            If svc.Status = ServiceControllerStatus.Stopped Then
                svc.Start()
                svc.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>Stops the service and waits up to a minute; blnAsk asks first.</summary>
    Private Sub Stop_Service(ByVal type As Service, ByVal blnAsk As Boolean)
        Try
            If blnAsk AndAlso XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Dim svc As ServiceController = ServiceOf(type)
            svc.Refresh()
            If svc.Status = ServiceControllerStatus.Running Then
                svc.Stop()
                svc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromMinutes(1))
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    Private Function ServiceOfRow() As Service
        Select Case CStr(gvServices.GetFocusedRowCellValue("Tag"))
            Case "OCR" : Return Service.OCRService
            Case "MISC" : Return Service.Misc_Service
            Case "ALERT" : Return Service.DocsAlert
            Case "SQL" : Return Service.SQL_Server
            Case "EMAIL" : Return Service.EmailCapture
            Case Else : Return Service.FileServer
        End Select
    End Function

    ''' <summary>The start picture of a service row.</summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CStr(gvServices.GetFocusedRowCellValue("Status")) = My.Resources.ServiceStatus_Running Then Exit Sub
            WaitCursor()
            Start_Service(ServiceOfRow())
            service_status()
            lblusercount.Text = userLoggedInCount()
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The stop picture of a service row.</summary>
    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CStr(gvServices.GetFocusedRowCellValue("Status")) = My.Resources.ServiceStatus_Stopped Then Exit Sub
            Stop_Service(ServiceOfRow(), True)
            service_status()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private ReadOnly Property AllServices() As Service()
        Get
            Dim list As New List(Of Service) From {Service.FileServer, Service.OCRService, Service.Misc_Service, Service.DocsAlert}
            If blnSQLhandleByUS Then list.Insert(0, Service.SQL_Server)
            If ShowEmailCapture Then list.Add(Service.EmailCapture)
            Return list.ToArray
        End Get
    End Property

    Private Sub StartAllServices()
        WaitCursor()
        For Each type As Service In AllServices
            Start_Service(type)
        Next
        service_status()
        DefaultCursorSB()
    End Sub

    Private Sub StopAllServices()
        If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        WaitCursor()
        For Each type As Service In AllServices.Reverse
            Stop_Service(type, False)
        Next
        service_status()
        DefaultCursorSB()
    End Sub

    Private Sub RestartAllServices()
        If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        WaitCursor()
        For Each type As Service In AllServices.Reverse
            Stop_Service(type, False)
        Next
        For Each type As Service In AllServices
            Start_Service(type)
        Next
        service_status()
        DefaultCursorSB()
    End Sub

    ''' <summary>Refreshes the service rows and the tray icon.</summary>
    Private Sub service_status()
        ServiceControll()
        RefreshIcon()
    End Sub

    ''' <summary>Pages that need the file server say so when it is not running.</summary>
    Private Sub CheckService()
        If Not chkServices("fileserver") Then
            lblServiceWarning.Text = Message("SR15")
            lblServiceWarning.Visible = True
        Else
            lblServiceWarning.Visible = False
        End If
    End Sub
#End Region

#Region "Users, groups and profiles"
    ''' <summary>Named users (USER page) or concurrent users (CONCURRENT page, in dsUsers).</summary>
    Private Sub Load_Users(ByVal type As Integer)
        Try
            dsUsers = New DataSet
            Dim dtUsers As DataTable = ParamTable("SELECT U.USERID, U.USERNAME, U.FULLNAME, U.EMAIL, CASE WHEN UPPER(U.AUTHENTICATION) = 'MELRANEX' THEN 'Melranex' ELSE 'Active Dir' END AS AUTHENTICATION, " &
                             "(SELECT LIST(G.GROUPNAME) FROM USERGROUP UG INNER JOIN GROUPMASTER G ON G.GROUPID = UG.GROUPID WHERE UG.USERID = U.USERID) AS GROUPS, U.ACTIVE, U.READONLYUSER FROM USERMASTER U WHERE U.DELFLAG = '1' AND U.USERID <> 'UR0000' AND U.USERTYPE = @USERTYPE ORDER BY U.USERNAME", "USERTYPE", CInt(type))
            dtUsers.TableName = "USER"
            dsUsers.Tables.Add(dtUsers)
            If type = 0 Then
                gdUsers.DataSource = dsUsers.Tables("USER")
                gvUsers.PopulateColumns()
                gvUsers.Columns("USERID").Visible = False
                gvUsers.Columns("USERNAME").Caption = My.Resources.frmServer_gvUsers_Col_USERNAME_Cap
                gvUsers.Columns("FULLNAME").Caption = My.Resources.frmServer_gvUsers_Col_FULLNAME_Cap
                gvUsers.Columns("EMAIL").Caption = My.Resources.frmServer_gvUsers_Col_EMAIL_Cap
                lblUserCntAns.Text = gvUsers.RowCount
            Else
                dsUsers.Tables("USER").DefaultView.RowFilter = "AUTHENTICATION = 'Melranex' OR AUTHENTICATION = 'Active Dir'"
                gdConcUser.DataSource = dsUsers.Tables("USER").DefaultView
                gvConcUser.PopulateColumns()
                gvConcUser.Columns("USERID").Visible = False
                lblConcUserCntAns.Text = gvConcUser.RowCount
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The groups list of the GROUPS page; a double click opens the group.</summary>
    Private Sub Load_Groups()
        Try
            dtGroups = objDB.cmdDataTable("SELECT GROUPID, GROUPNAME FROM GROUPMASTER ORDER BY GROUPNAME")
            gdGroups.DataSource = dtGroups
            gvGroups.PopulateColumns()
            gvGroups.Columns("GROUPID").Visible = False
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gdGroups_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gdGroups.DoubleClick
        Try
            If gvGroups.FocusedRowHandle < 0 Then Exit Sub
            Using frm As New frmGroup(2, CStr(gvGroups.GetFocusedRowCellValue("GROUPID")))
                frm.Text = strDVTitleServer & " - " & My.Resources.Title_EditGroup
                If frm.ShowDialog() = DialogResult.OK Then Load_Groups()
            End Using
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The profiles grid of the PROFILE page.</summary>
    Private Sub FillProfile()
        Try
            gdProfile.DataSource = objDB.cmdDataTable("SELECT PROFILEID, PROFILENAME, PROFILEDESC FROM PROFILE ORDER BY PROFILENAME")
            gvProfile.PopulateColumns()
            cmdEditProf.Enabled = gvProfile.RowCount > 0
            cmdDeleteProf.Enabled = gvProfile.RowCount > 0
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The profiles as the items of a combo (export tab, report page), value = id.</summary>
    Private Sub FillProfile(ByVal cmb As DevExpress.XtraEditors.ComboBoxEdit)
        Try
            cmb.Properties.Items.Clear()
            For Each row As DataRow In objDB.cmdDataTable("SELECT PROFILEID, PROFILENAME FROM PROFILE ORDER BY PROFILENAME").Rows
                cmb.Properties.Items.Add(New ProfileItem(CStr(row("PROFILEID")), CStr(row("PROFILENAME"))))
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A profile in a combo: shows its name, keeps its id.</summary>
    Private Class ProfileItem
        Public ReadOnly ID As String
        Public ReadOnly Name As String
        Public Sub New(ByVal strId As String, ByVal strName As String)
            ID = strId
            Name = strName
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The index fields grid of the PROFILE page.</summary>
    Private Sub FillProperties()
        Try
            dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE FROM PROPERTIES")
            gdProperty.DataSource = dsProperty.Tables(0)
            gvProperty.PopulateColumns()
            cmdEditProp.Enabled = gvProperty.RowCount > 0
            cmdDelProp.Enabled = gvProperty.RowCount > 0
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A double click on a profile: its name and description are edited in place.</summary>
    Private Sub cmdEditProf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditProf.Click
        Try
            If gvProfile.FocusedRowHandle < 0 Then Exit Sub
            Dim strName As String = XtraInputBox.Show(My.Resources.Profile, strDVTitleServer, CStr(gvProfile.GetFocusedRowCellValue("PROFILENAME")))
            If String.IsNullOrEmpty(strName) OrElse strName.Trim = "" Then Exit Sub
            objDB.cmdExecuteNonQuery("UPDATE PROFILE SET PROFILENAME = @NAME WHERE PROFILEID = @ID", New ArrayList From {"NAME", "ID"}, New ArrayList From {strName.Trim, gvProfile.GetFocusedRowCellValue("PROFILEID")})
            gvProfile.SetFocusedRowCellValue("PROFILENAME", strName.Trim)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The documents of the chosen profile with their index values, one column per index field.</summary>
    Private Function ExportProfileProperty() As DataTable
        Dim item As ProfileItem = TryCast(cmbProfile.SelectedItem, ProfileItem)
        Dim dt As New DataTable
        If item Is Nothing Then Return dt
        dt = ParamTable("SELECT C.FILEID, C.FILENAME, CAST(C.FOLDERID AS VARCHAR(1000)) AS DOC_LOCATION FROM CONTAINER C WHERE C.PROFID = @PROFID AND C.FILEDELETEFLAG = 'N' ORDER BY C.FILENAME", "PROFID", item.ID)
        Dim props As DataTable = ParamTable("SELECT P.PROPERTYID, P.PROPERTYNAME FROM PROFILEPROPERTIES PP INNER JOIN PROPERTIES P ON P.PROPERTYID = PP.PROPERTYID WHERE PP.PROFILEID = @PROFID", "PROFID", item.ID)
        For Each prop As DataRow In props.Rows
            Dim strCol As String = CStr(prop("PROPERTYNAME"))
            If dt.Columns.Contains(strCol) Then Continue For
            dt.Columns.Add(strCol, GetType(String))
            Dim values As DataTable = ParamTable("SELECT FILEID, PROPERTYVALUE FROM FILEPROPERTIES WHERE PROPERTYID = @PROPID", "PROPID", prop("PROPERTYID"))
            For Each row As DataRow In dt.Rows
                For Each value As DataRow In values.Select("FILEID = '" & CStr(row("FILEID")).Replace("'", "''") & "'")
                    row(strCol) = value("PROPERTYVALUE")
                Next
            Next
        Next
        Return dt
    End Function
#End Region

#Region "Licence"
    ''' <summary>The licence keys stored under the server key, shown (not decrypted) on the LICENCE page.</summary>
    Private Sub Keys_Display()
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
            Dim dt As New DataTable
            dt.Columns.Add("KEYNAME")
            dt.Columns.Add("KEYVALUE")
            For Each strName As String In New String() {"DVSBKEY", "CONCKEY", "DVSBDCKEY"}
                Dim strValue As String = If(key Is Nothing, "", CStr(key.GetValue(strName, "")))
                If strValue <> "" Then dt.Rows.Add(strName, strValue)
            Next
            gcLicense.DataSource = dt
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The licence state from the stored keys: with no key for this machine the console stays a
    ''' trial. Only the licence data may change the edition flags; none is made here.
    ''' </summary>
    Private Sub Licensekey(ByVal strType As String)
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
            Dim strKey As String = If(key Is Nothing, "", CStr(key.GetValue(If(strType = "S", "DVSBKEY", "CONCKEY"), "")))
            Dim blnDecrypted As Boolean
            If strKey = "" OrElse DecryptString(strKey, CpuId, blnDecrypted) = "" OrElse Not blnDecrypted Then
                blnTrail = True
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>The MAC address of the first network card that is up.</summary>
    Private Function GetMACAddress() As String
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                Return nic.GetPhysicalAddress().ToString
            End If
        Next
        Return ""
    End Function

    ''' <summary>After deactivation: the licence values under the server key are removed.</summary>
    Private Sub DeleteAllRegistryofKeys()
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, True)
        If key Is Nothing Then Exit Sub
        For Each strName As String In New String() {"DVSBKEY", "CONCKEY", "CONCUSER", "DVSBDCKEY", "DVSBDCCOUNT", "BASEKEY", "EKey#"}
            key.DeleteValue(strName, False)
        Next
    End Sub
#End Region

#Region "Pages"
    ''' <summary>Watch folders (WF page) or advanced imports (ADVANCEDIMPORT page).</summary>
    Private Sub GetServerWFdata(ByVal blnAdvanced As Boolean)
        Try
            Dim dt As DataTable = ParamTable("SELECT WFID, FOLDERNAME, FOLDERPATH, INCLUDESUBFOL, DESCRIPTION FROM WATCHFOLDER WHERE ADVANCEDIMPORT = @ADVANCEDIMPORT ORDER BY FOLDERNAME", "ADVANCEDIMPORT", If(blnAdvanced, 1, 0))
            If blnAdvanced Then
                gdAdvancedImport.DataSource = dt
                gvAdvancedImport.PopulateColumns()
                gvAdvancedImport.Columns("WFID").Visible = False
                btnEditAdvImp.Enabled = dt.Rows.Count > 0
                btnDelAdvImp.Enabled = dt.Rows.Count > 0
            Else
                gdWatchFolder.DataSource = dt
                gvWatchFolder.PopulateColumns()
                gvWatchFolder.Columns("WFID").Visible = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The OCR service's state and the documents waiting for it.</summary>
    Private Sub Display_OCR()
        Try
            lblOCRStatus.Text = If(chkServices("ocrservice"), My.Resources.ServiceStatus_Running, My.Resources.ServiceStatus_Stopped)
            lblOCRPending.Text = CStr(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE OCR_FLAG = 0 AND FILEDELETEFLAG = 'N'", False))
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>The repository page: where the documents are kept.</summary>
    Private Sub Repository()
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
        txtRepository.Text = If(key Is Nothing, "", CStr(key.GetValue("DocsLocation", "")))
    End Sub

    Private Sub DefaultSetting()
        txtRepository.Properties.ReadOnly = True
    End Sub

    ''' <summary>The restore page: the backup folder the last backup went to.</summary>
    Private Sub defaultSettingRestore()
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
        txtRestoreLoc.Text = If(key Is Nothing, "", CStr(key.GetValue("BackupLocation", "")))
    End Sub

    ''' <summary>The full-text page: whether files are indexed, and where the index is.</summary>
    Private Sub Load_Fulltext()
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
        txtIndexLocation.Text = If(key Is Nothing, "", CStr(key.GetValue("IndexLocation", "")))
    End Sub

    Private Sub FTSDefaultSetting()
        chkFullText.Checked = CStr(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='FULLTEXTSEARCH'", False)).ToUpper(Cl_En) = "TRUE"
    End Sub

    ''' <summary>The users of the audit-trail page.</summary>
    Private Sub filluser()
        Try
            cmbAuditUser.Properties.Items.Clear()
            cmbAuditUser.Properties.Items.Add(My.Resources.Title_All)
            For Each row As DataRow In objDB.cmdDataTable("SELECT USERNAME FROM USERMASTER WHERE DELFLAG='1' AND USERID <> 'UR0000' ORDER BY USERNAME").Rows
                cmbAuditUser.Properties.Items.Add(CStr(row("USERNAME")))
            Next
            cmbAuditUser.SelectedIndex = 0
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>Opens the audit viewer on all events.</summary>
    Private Sub btnViewAudit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewAudit.Click
        Try
            Using frm As New frmAuditevents(1)
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The owners of the "files by owner" report: name, value = user id; red when inactive.</summary>
    Private Sub FillReportUser()
        Try
            chkFileListOwner.Properties.Items.Clear()
            For Each row As DataRow In objDB.cmdDataTable("SELECT USERID, USERNAME, ACTIVE FROM USERMASTER WHERE DELFLAG='1' AND USERID <> 'UR0000' ORDER BY USERNAME").Rows
                chkFileListOwner.Properties.Items.Add(CStr(row("USERID")) & "," & CStr(row("ACTIVE")), CStr(row("USERNAME")), CheckState.Unchecked, True)
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>The groups of the "users by group" report, value = group id.</summary>
    Private Sub FillGroupListing()
        Try
            chkUserGroupList.Properties.Items.Clear()
            For Each row As DataRow In objDB.cmdDataTable("SELECT GROUPID, GROUPNAME FROM GROUPMASTER ORDER BY GROUPNAME").Rows
                chkUserGroupList.Properties.Items.Add(CStr(row("GROUPID")), CStr(row("GROUPNAME")), CheckState.Unchecked, True)
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Certificates"
    ''' <summary>The company certificate (user UR0000) on the DIGITALCERTIFICATE page.</summary>
    Private Sub displaydigicert()
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT CRID, COMMONNAME, EMAIL_ADD, EXPIRY, CRTFILE FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0")
            If dt.Rows.Count > 0 Then
                lblCompanyCA.Text = CStr(dt.Rows(0)("COMMONNAME")) & " (" & CStr(dt.Rows(0)("EXPIRY")) & ")"
                hypViewCert.Tag = dt.Rows(0)("CRTFILE")
                hypViewCert.Visible = True
            Else
                lblCompanyCA.Text = ""
                hypViewCert.Visible = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    Private Const CertQuery As String = "SELECT C.CRID, C.USERID, U.USERNAME, C.COMMONNAME, C.EMAIL_ADD, C.EXPIRY, C.CRTFILE FROM CERTIFICATES C INNER JOIN USERMASTER U ON U.USERID = C.USERID WHERE C.USERID <> 'UR0000' AND C.STATUS = 0 AND "

    ''' <summary>The users' certificates still valid.</summary>
    Private Sub displaydigi_cert_current()
        Try
            gdDigCert_Current.DataSource = objDB.cmdDataTable(CertQuery & "C.EXPIRY >= CURRENT_DATE")
            gvDigCert_Current.PopulateColumns()
            gvDigCert_Current.Columns("CRID").Visible = False
            gvDigCert_Current.Columns("USERID").Visible = False
            gvDigCert_Current.Columns("CRTFILE").ColumnEdit = rephypDigCert
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>The users' certificates past their expiry.</summary>
    Private Sub displaydigi_cert_expired()
        Try
            gdDigCert_Expired.DataSource = objDB.cmdDataTable(CertQuery & "C.EXPIRY < CURRENT_DATE")
            gvDigCert_Expired.PopulateColumns()
            gvDigCert_Expired.Columns("CRID").Visible = False
            gvDigCert_Expired.Columns("USERID").Visible = False
            gvDigCert_Expired.Columns("CRTFILE").ColumnEdit = rephypDigCert
        Catch ex As Exception
            WriteLogServer(ex.ToString)
        End Try
    End Sub

    ''' <summary>A certificate subject ("CN=a, O=b, E=c") split at the commas that are outside quotes.</summary>
    Private Function ConvertSubjecttoStringArr(ByVal strSubject As String) As String()
        Dim parts As New List(Of String)
        Dim current As New System.Text.StringBuilder
        Dim blnQuoted As Boolean
        For Each ch As Char In strSubject
            If ch = """"c Then blnQuoted = Not blnQuoted
            If ch = ","c AndAlso Not blnQuoted Then
                parts.Add(current.ToString)
                current.Length = 0
            Else
                current.Append(ch)
            End If
        Next
        If current.Length > 0 Then parts.Add(current.ToString)
        Return parts.ToArray
    End Function
#End Region

#Region "Active Directory, backup schedule and data export tasks"
    ''' <summary>Whether Active Directory is set up (ADEnable) from the server key.</summary>
    Private Sub ADGETDATA()
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey, False)
        ADEnable = key IsNot Nothing AndAlso CStr(key.GetValue("ADEnable", "False")).ToUpper(Cl_En) = "TRUE" AndAlso CStr(key.GetValue("ADServer", "")) <> ""
    End Sub

    ''' <summary>Stores the scheduled backups' folder, made when it does not exist.</summary>
    Private Sub setSchdBackuppath()
        Dim strPath As String = txtBackupSchLoc.Text.Trim
        Directory.CreateDirectory(strPath)
        Registry.LocalMachine.CreateSubKey(ServerKey).SetValue("schBackupLocation", strPath)
    End Sub

    ''' <summary>A daily task at the next full hour that runs the job service's export of that job.</summary>
    Private Sub CreateDataExportDailyTrigger(ByVal intJobId As Integer, ByVal strTaskName As String)
        Using ts As New TaskService
            Dim td As TaskDefinition = ts.NewTask()
            td.RegistrationInfo.Description = strTaskName
            td.Triggers.Add(New DailyTrigger With {.StartBoundary = Today.AddHours(Now.Hour + 1)})
            td.Actions.Add(New ExecAction(Path.Combine(Application.StartupPath, "dvJbs.exe"), "/EXPORT " & intJobId, Application.StartupPath))
            ts.RootFolder.RegisterTaskDefinition(strTaskName, td)
        End Using
    End Sub
#End Region

#Region "Queries"
    ''' <summary>The rows of a query with one parameter (@name), read on the program's database connection.</summary>
    Private Shared Function ParamTable(ByVal strSql As String, ByVal strName As String, ByVal value As Object) As DataTable
        objDB.OpenConnection()
        Dim dt As New DataTable
        Using cmd As New FirebirdSql.Data.FirebirdClient.FbCommand(strSql, objDB.fbcon)
            cmd.Parameters.AddWithValue("@" & strName, value)
            Using adapter As New FirebirdSql.Data.FirebirdClient.FbDataAdapter(cmd)
                adapter.Fill(dt)
            End Using
        End Using
        Return dt
    End Function
#End Region

#Region "Backup page"
    ''' <summary>The backup page's full and incremental backup buttons open the backup wizard (manual or scheduled backups).</summary>
    Private Sub btnFullbackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFullbackup.Click, brnIncBackup.Click
        Try
            Using frm As New frmBackupRestore(True)
                frm.ShowDialog()
            End Using
            defaultSettingBackup()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Cancel next to a scheduled backup deletes its task.</summary>
    Private Sub btnCancelMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelMain.Click, btnIncreCancel.Click
        Try
            If XtraMessageBox.Show(Message("BR18"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Using ts As New TaskService
                ts.RootFolder.DeleteTask(If(sender Is btnCancelMain, "ZenriMex Full Backup", "ZenriMex Incremental Backup"), False)
            End Using
            defaultSettingBackup()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Drop image display part 2"
    ''' <summary>The About picture is scaled to fit the group box (never enlarged) whenever the box changes size.</summary>
    Private Sub grpAbout_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles grpAbout.Resize
        Try
            Using img As Image = My.Resources.DVBackground
                scaleFactor = Math.Min(1.0, Math.Min(grpAbout.Width / Math.Max(1, img.Width), grpAbout.Height / Math.Max(1, img.Height)))
            End Using
            grpAbout.Invalidate()
        Catch ex As Exception
            WriteLogError(LogLocation.LogFile, ex)
        End Try
    End Sub
#End Region

#Region "Report printing"
    ''' <summary>The report grid's look shared by the reports with a footer total.</summary>
    Private Sub ApplyHeaderFooterStyle()
        gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
        gvReport.Appearance.HeaderPanel.Options.UseFont = True
        gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
        gvReport.Appearance.FooterPanel.Options.UseFont = True
        gvReport.OptionsPrint.PrintHeader = True
        gvReport.OptionsPrint.PrintFooter = True
    End Sub

    ''' <summary>Shows the print preview of a grid with a title and a subtitle in its page header.</summary>
    Private Sub Grid_Print(ByVal gdPrint As DevExpress.XtraGrid.GridControl, ByVal strTitle As String, ByVal strSubTitle As String)
        Dim ps As New DevExpress.XtraPrinting.PrintingSystem()
        Dim link As New DevExpress.XtraPrinting.PrintableComponentLink(ps)
        link.Component = gdPrint
        link.Landscape = True
        link.PageHeaderFooter.Header.Content.AddRange(New String() {"", strTitle & If(strSubTitle = "", "", vbCrLf & strSubTitle), ""})
        link.PageHeaderFooter.Header.Font = New Font("Tahoma", 12, FontStyle.Bold)
        link.PageHeaderFooter.Header.LineAlignment = DevExpress.XtraPrinting.BrickAlignment.Center
        link.CreateDocument()
        link.ShowPreviewDialog()
    End Sub
#End Region

End Class
