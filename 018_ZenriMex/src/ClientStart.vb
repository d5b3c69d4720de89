Imports Microsoft.Win32

''' <summary>
''' What the client does before its main window: it reads where the server and the database are
''' (HKCU\Software\Melranex\DVSB), links to the document server, opens the database, asks the
''' server what the licence allows, lets the user log in, and reads the user's settings.
''' </summary>
Public Module ClientStart

    Private Const DVSBKey As String = "Software\Melranex\DVSB"

    ''' <summary>The client's key in the user's registry, made when missing.</summary>
    Public Function ClientKey() As RegistryKey
        Return Registry.CurrentUser.CreateSubKey(DVSBKey)
    End Function

    ''' <summary>
    ''' Reads the server's name, then links to the document server on it (clsClientSocket), and
    ''' takes the database's details from the server into the registry (DATABASEINFORMATION).
    ''' False when the server cannot be reached.
    ''' </summary>
    Public Function ConnectServer() As Boolean
        strServerName = CStr(ClientKey().GetValue("Server", ""))
        If strServerName = "" Then strServerName = Environment.MachineName
        mySocket = New clsClientSocket
        If CStr(strConnectMode) <> "1" Then
            WriteLog("ConnectServer: the document server on " & strServerName & " cannot be reached")
            Return False
        End If
        mySocket.DATABASEINFORMATION()
        Return True
    End Function

    ''' <summary>
    ''' Opens the database the registry names (SQLInstanceName, DBName, DBpwd as EncryptString
    ''' keeps it; the login is DVSBSA) as objDB, and for the business-logic library. False when it
    ''' cannot be opened.
    ''' </summary>
    Public Function OpenDatabase() As Boolean
        Dim key As RegistryKey = ClientKey()
        strDBServerName = CStr(key.GetValue("SQLInstanceName", "localhost"))
        dbName = CStr(key.GetValue("DBName", "DVSB"))
        dbPwd = CStr(key.GetValue("DBpwd", ""))
        dbUserName = "DVSBSA"
        connectionString = GetSQLConnectionStringBuilder(strDBServerName, dbUserName, DecryptString(dbPwd), dbName)
        MelranexBL.mainmodule.ConnectionString = connectionString
        objDB = New DBOperation.clsSQLDBOperation(connectionString)
        If Not objDB.blnConOpen Then
            WriteLog("OpenDatabase: " & If(objDB.firebirdException Is Nothing, "", objDB.firebirdException.ToString))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The database not opened: the SQL Server instance is asked (frmSQLconnect) and the database
    ''' tried again on each OK. False when the user gives up.
    ''' </summary>
    Public Function AskDatabase() As Boolean
        Do
            Using frm As New frmSQLconnect
                If frm.ShowDialog() <> DialogResult.OK Then Return False
            End Using
        Loop Until OpenDatabase()
        Return True
    End Function

    ''' <summary>
    ''' Asks the document server what the licence allows (WEBCONN: "enterprise@ultimate@web
    ''' access"; KEYCOUNT: bar codes) and sets the edition flags from it: each stays off unless
    ''' the server says otherwise, so an unlicensed server leaves the client in its basic edition.
    ''' </summary>
    Public Sub ReadLicence()
        Dim parts() As String = mySocket.Enterprise_Validate().Split("@"c)
        Dim blnPart As Func(Of Integer, Boolean) = Function(i) i < parts.Length AndAlso String.Equals(parts(i).Trim(ChrW(0), " "c), "True", StringComparison.OrdinalIgnoreCase)
        blnEnterpriseEdition = blnPart(0)
        blnUltimate = blnPart(1)
        ShowAllowWebAccess = blnPart(2)
        If blnEnterpriseEdition OrElse blnUltimate Then
            blnTrail = False
            ShowShareLink = True
            ShowWorkFlow = True
            ShowExport = True
            ShowSharedSpace = True
            blnServerWF = True
            blnWatchFolder = True
        End If
        If blnUltimate Then
            ShowRetetion = True
            ShowEmailCapture = True
        End If
        mySocket.USERKEYCOUNTINFO()
        WriteLog("Licence: enterprise " & blnEnterpriseEdition & ", ultimate " & blnUltimate & ", web access " & ShowAllowWebAccess)
    End Sub

    ''' <summary>
    ''' Makes the logged-in user's session: who it is, whether an administrator, the user's
    ''' settings (objUserDefaults, before the main window reads them) and the download folder.
    ''' The server manager sees the user as logged in (LOGIN, COMPUTERNAME), and so do the Office
    ''' add-ins (LIn in the registry).
    ''' </summary>
    Public Sub StartSession(ByVal drUser As DataRow)
        strUserId = CStr(drUser("USERID")).Trim
        strUserName = CStr(drUser("USERNAME"))
        strUserFullName = If(IsDBNull(drUser("FULLNAME")), strUserName, CStr(drUser("FULLNAME")))
        strUserEmail = If(IsDBNull(drUser("EMAIL")), "", CStr(drUser("EMAIL")))
        blnIsAdmin = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM USERGROUP WHERE USERID=@P0 AND GROUPID='GR0001'", New ArrayList From {"@P0"}, New ArrayList From {strUserId})) > 0
        ISADMIN = blnIsAdmin
        objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET LOGIN=1, COMPUTERNAME=@COMPUTERNAME WHERE USERID=@USERID", New ArrayList From {"COMPUTERNAME", "USERID"}, New ArrayList From {strComputerName, strUserId})
        objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        Dim strPath As String = CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DownloadPath, Nothing))
        If Not String.IsNullOrEmpty(strPath) Then strDownloadPath = strPath
        IO.Directory.CreateDirectory(strDownloadPath)
        ClientKey().SetValue("LIn", "True")
        WriteLog("Logged in: " & strUserName & " (" & strUserId & ")" & If(blnIsAdmin, ", administrator", ""))
    End Sub

    ''' <summary>Ends the user's session: logged out in the database and the registry, the server link closed.</summary>
    Public Sub EndSession()
        Try
            If objDB IsNot Nothing AndAlso Not String.IsNullOrEmpty(strUserId) Then
                objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET LOGIN=0 WHERE USERID=@USERID", New ArrayList From {"USERID"}, New ArrayList From {strUserId})
            End If
            ClientKey().SetValue("LIn", "False")
            ClientKey().SetValue("DVHANDLE", "")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

End Module
