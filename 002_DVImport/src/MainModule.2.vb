''' <summary>
''' The part of the library's start and of its helpers that reaches the desktop client's classes
''' (018, ZenriMex.exe): what those keep of the session, the watch on documents checked out from
''' Explorer, and a new cabinet or folder asked for in the vault picker.
''' </summary>
Partial Module MainModule

    ''' <summary>Checked-out documents opened from Explorer's Open dialog whose saves go back to the vault (SHELLDVWATCH).</summary>
    Public watchfolder As New clsWatchFolder

    ''' <summary>The client's rights, audit and file classes read the user from its MainModule: the logged-in user's name, mail and administrator flag.</summary>
    Private Sub StartClientSession()
        Dim db As DBOperation.clsDBOperation = DVCommon.ModMain.objDB
        Dim arrName As New ArrayList From {"USERID"}
        Dim arrValue As New ArrayList From {DVCommon.ModMain.strUserId}
        ZenriMex.MainModule.strDBServerName = DVCommon.ModMain.sqlInstanceName
        ZenriMex.MainModule.blnIsAdmin = CInt(db.cmdExecuteScalar("SELECT COUNT(*) FROM USERGROUP WHERE USERID=@USERID AND GROUPID='GR0001'", arrName, arrValue)) > 0
        ZenriMex.MainModule.ISADMIN = ZenriMex.MainModule.blnIsAdmin
        ZenriMex.MainModule.dsSecurityRight = Nothing
        Dim dt As DataTable = db.cmdDataTable("SELECT USERNAME, FULLNAME, EMAIL FROM USERMASTER WHERE USERID=@USERID", arrName, arrValue)
        If dt.Rows.Count > 0 Then
            ZenriMex.MainModule.strUserName = CStr(dt.Rows(0)("USERNAME"))
            ZenriMex.MainModule.strUserFullName = If(IsDBNull(dt.Rows(0)("FULLNAME")), ZenriMex.MainModule.strUserName, CStr(dt.Rows(0)("FULLNAME")))
            ZenriMex.MainModule.strUserEmail = If(IsDBNull(dt.Rows(0)("EMAIL")), "", CStr(dt.Rows(0)("EMAIL")))
        End If
    End Sub

    ''' <summary>A check-out asked by an add-in is under way (the client's import and file classes read it).</summary>
    Public Property blnAddinsCheckOut As Boolean
        Get
            Return ZenriMex.clsFile.blnAddinsCheckOut
        End Get
        Set(ByVal value As Boolean)
            ZenriMex.clsFile.blnAddinsCheckOut = value
        End Set
    End Property

    ''' <summary>The client's cached contents of a folder are out of date; nothing of the client's window is refreshed from here.</summary>
    Public Sub EditHashTable(ByVal strKey As Object)
        ZenriMex.MainModule.EditHashTable(strKey, False)
    End Sub

    ''' <summary>Whether the logged-in user has the right on the file or folder; the owner (strOwnerId, where the caller knows it) has every right.</summary>
    Public Function FileFolderRight(ByVal fid As String, ByVal FR As ZenriMex.MainModule.RIGHT, Optional ByVal strOwnerId As String = Nothing) As Boolean
        If Not String.IsNullOrEmpty(strOwnerId) AndAlso strOwnerId.Trim() = DVCommon.ModMain.strUserId Then Return True
        Return ZenriMex.MainModule.FileFolderRight(fid, FR)
    End Function

    ''' <summary>A document's content into a local file (a rooted path, else under the check-out folder when blnCheckout); a copy that is not checked out is left read-only.</summary>
    Public Function DownloadFile(ByVal strFileName As String, ByVal strFileID As String, Optional ByVal blnCheckout As Boolean = False) As Boolean
        Return ZenriMex.MainModule.DownloadFile(strFileName, strFileID, blnCheckout, False)
    End Function

    ''' <summary>A new cabinet (blnIsFolder False) or a folder under strpath, made with the client's dialogs; no client window to refresh here.</summary>
    Public Sub NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String)
        ZenriMex.MainModule.NewCabinetFolder(blnIsFolder, strpath, False)
    End Sub
End Module
