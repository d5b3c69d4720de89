''' <summary>
''' The import library's start. Every caller (the Office add-ins, the Explorer extension) runs
''' Main before it uses the library, often once per request, so Main only does what is not done
''' yet: the culture the client runs in (LNCULTURE), the database the client works on
''' (SQLInstanceName, DBName, DBpwd of HKCU\Software\Melranex\DVSB; the SQL Server login DVSBSA)
''' as DVCommon.ModMain.objDB, and the logged-in user (SYSLG) with the user's settings
''' (objUserDefaults), read again when another user has logged in.
''' </summary>
Public Module MainModule

    ''' <summary>The documents open in the host that came from the vault: the local file's path to the document's id.</summary>
    Public HashOpenDocuments As New Hashtable

    Private strSessionUser As String

    Public Sub Main(ByVal args() As String)
        Try
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
            Dim strCulture As String = CStr(key.GetValue("LNCULTURE", ""))
            If strCulture <> "" AndAlso Threading.Thread.CurrentThread.CurrentUICulture.Name <> strCulture Then
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(strCulture, False)
                Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(strCulture, False)
                DVCommon.ModMain.Cl = Threading.Thread.CurrentThread.CurrentCulture
            End If
            If DVCommon.ModMain.objDB Is Nothing OrElse Not DVCommon.ModMain.objDB.blnConOpen Then
                DVCommon.ModMain.sqlInstanceName = CStr(key.GetValue("SQLInstanceName", "localhost"))
                DVCommon.ModMain.DBName = CStr(key.GetValue("DBName", "DVSB"))
                DVCommon.ModMain.dbPwd = CStr(key.GetValue("DBpwd", ""))
                DVCommon.ModMain.dbUserName = "DVSBSA"
                DVCommon.ModMain.connectionString = DVCommon.ModMain.GetSQLConnectionStringBuilder(DVCommon.ModMain.sqlInstanceName, DVCommon.ModMain.dbUserName, DVCommon.ModMain.DecryptString(DVCommon.ModMain.dbPwd), DVCommon.ModMain.DBName)
                DVCommon.ModMain.objDB = New DBOperation.clsSQLDBOperation(DVCommon.ModMain.connectionString)
                MelranexBL.mainmodule.ConnectionString = DVCommon.ModMain.connectionString
                If Not DVCommon.ModMain.objDB.blnConOpen Then DVCommon.ModMain.WriteLog("DVImport: the database " & DVCommon.ModMain.DBName & " on " & DVCommon.ModMain.sqlInstanceName & " cannot be opened: " & If(DVCommon.ModMain.objDB.firebirdException Is Nothing, "", DVCommon.ModMain.objDB.firebirdException.Message))
            End If
            If String.IsNullOrEmpty(MelranexBL.mainmodule.ConnectionString) Then MelranexBL.mainmodule.ConnectionString = DVCommon.ModMain.connectionString
            Dim strUser As String = CStr(key.GetValue("SYSLG", ""))
            If strUser <> strSessionUser OrElse DVCommon.ModMain.objUserDefaults Is Nothing Then
                DVCommon.ModMain.strUserId = strUser
                DVCommon.ModMain.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings(DVCommon.ModMain.strUserId, MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
                strSessionUser = strUser
                StartClientSession()
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>What the client's classes the library uses keep of the session (MainModule.2.vb, with the client).</summary>
    Partial Private Sub StartClientSession()
    End Sub

    ''' <summary>The message of a code (DVCommon's table; texts kept for DVImport come first). clsIPC's own Message is the window message type, so it asks here.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Message(ByVal tag As String) As String
        Return DVCommon.ModMain.Message(tag)
    End Function

    ''' <summary>
    ''' True when the document is one the vault only refers to (CONTAINER.DOCUMENTTYPE 1 or 2, a
    ''' document kept outside the vault), so it cannot be checked out; False for a vault document,
    ''' a new one ("0") or none.
    ''' </summary>
    Public Function IsLocalDocument(ByVal strFileId As String) As Boolean
        Try
            If String.IsNullOrEmpty(strFileId) OrElse Not strFileId.StartsWith("FL", StringComparison.OrdinalIgnoreCase) Then Return False
            Dim strType As String = CStr(DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENTTYPE FROM CONTAINER WHERE FILEID=@FILEID", New ArrayList From {"FILEID"}, New ArrayList From {IO.Path.GetFileName(strFileId)}, True))
            Return strType = "1" OrElse strType = "2"
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function
End Module
