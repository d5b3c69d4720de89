Imports System.IO

''' <summary>Rights, and what the database says about a file or folder.</summary>
Partial Module MainModule

    ''' <summary>The first value a statement gives; its @P0, @P1 ... take the values in order ("-1" when there is none).</summary>
    Friend Function DbScalar(ByVal strSql As String, ByVal ParamArray values() As Object) As Object
        Return objDB.cmdExecuteScalar(strSql, ParamNames(values), New ArrayList(values))
    End Function

    ''' <summary>As DbScalar, but Nothing when there is no value.</summary>
    Friend Function DbScalarOrNothing(ByVal strSql As String, ByVal ParamArray values() As Object) As Object
        Return objDB.cmdExecuteScalar(strSql, ParamNames(values), New ArrayList(values), True)
    End Function

    ''' <summary>The rows a statement gives; its @P0, @P1 ... take the values in order.</summary>
    Friend Function DbTable(ByVal strSql As String, ByVal ParamArray values() As Object) As DataTable
        Return objDB.cmdDataTable(strSql, ParamNames(values), New ArrayList(values))
    End Function

    Private Function ParamNames(ByVal values() As Object) As ArrayList
        Dim names As New ArrayList
        For i As Integer = 0 To values.Length - 1
            names.Add("@P" & i)
        Next
        Return names
    End Function

    ''' <summary>
    ''' Whether the user has a right on an item of a given security id. The administrator and
    ''' the owner have every right. The rows of that security id (SECURITYID, USERID, URIGHTS)
    ''' come from drsecTable or else from dsSecurityRight: the user's own row decides; otherwise
    ''' any of the user's groups having it gives it. Without a security id (or while
    ''' blnGlbCheckRights asks for it) the item's id is asked of the database.
    ''' </summary>
    Public Function FileFolderRight(Optional ByVal Secuid As String = Nothing, Optional ByVal OwnId As String = Nothing, Optional ByVal FR As RIGHT = RIGHT.LIST, Optional ByVal strFileiD As String = Nothing, Optional ByVal drsecTable() As DataRow = Nothing) As Boolean
        Try
            If blnIsAdmin Then Return True
            If String.IsNullOrEmpty(Secuid) OrElse (blnGlbCheckRights AndAlso Not String.IsNullOrEmpty(strFileiD)) Then
                If String.IsNullOrEmpty(strFileiD) Then Return False
                Return FileFolderRight(strFileiD, FR, Nothing)
            End If
            If strUserId = OwnId Then Return True
            If drsecTable Is Nothing Then
                If dsSecurityRight Is Nothing OrElse dsSecurityRight.Tables.Count = 0 Then
                    If String.IsNullOrEmpty(strFileiD) Then Return False
                    Return FileFolderRight(strFileiD, FR, Nothing)
                End If
                drsecTable = dsSecurityRight.Tables(0).Select("SECURITYID='" & Secuid.Replace("'", "''") & "'")
            End If
            Dim blnGroup As Boolean = False
            For Each dr As DataRow In drsecTable
                Dim strRights As String = dr("URIGHTS").ToString
                Dim blnHas As Boolean = strRights.Length >= FR AndAlso strRights.Substring(FR - 1, 1) = "Y"
                If dr("USERID").ToString = strUserId Then
                    Return blnHas
                ElseIf dr("USERID").ToString.StartsWith("GR") AndAlso blnHas AndAlso UserGroups().Contains(dr("USERID").ToString) Then
                    blnGroup = True
                End If
            Next
            Return blnGroup
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>Whether a user (the logged-in one when UID is Nothing) has a right on an item, asked of the database (FILEFOLDERRIGHT).</summary>
    Public Function FileFolderRight(ByVal fid As String, ByVal FR As RIGHT, Optional ByVal UID As String = Nothing) As Boolean
        Try
            If UID Is Nothing Then
                If blnIsAdmin Then Return True
                UID = strUserId
            ElseIf CStr(DbScalar("SELECT USERID FROM USERGROUP WHERE GROUPID='GR0001' AND USERID=@P0", UID)) = UID Then
                Return True
            End If
            Dim prmNames As New ArrayList From {"FLFDID", "UID", "SETEMPID", "RIGHTID"}
            Dim prmValues As New ArrayList From {Path.GetFileName(fid), UID, DBNull.Value, CInt(FR)}
            Dim dt As DataTable = objDB.storeProcedureDataTable("FILEFOLDERRIGHT", prmNames, prmValues)
            Return dt.Rows.Count > 0 AndAlso CInt(dt.Rows(0)(0)) <> 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Private lstUserGroups As List(Of String)
    Private strGroupsOf As String

    ''' <summary>The groups the logged-in user is in.</summary>
    Private Function UserGroups() As List(Of String)
        If lstUserGroups Is Nothing OrElse strGroupsOf <> strUserId Then
            lstUserGroups = New List(Of String)
            For Each dr As DataRow In DbTable("SELECT GROUPID FROM USERGROUP WHERE USERID=@P0", strUserId).Rows
                lstUserGroups.Add(dr(0).ToString.Trim)
            Next
            strGroupsOf = strUserId
        End If
        Return lstUserGroups
    End Function

    ''' <summary>Whether the user has an application right (USERMASTER.APPRIGHT, Y/N by position); the administrator has all.</summary>
    Public Function Applicationright(ByVal AR As APPRIGHT) As Boolean
        Try
            If blnIsAdmin Then Return True
            Dim strRights As String = CStr(DbScalar("SELECT APPRIGHT FROM USERMASTER WHERE USERID=@P0", strUserId))
            Return strRights.Length >= AR AndAlso strRights.Substring(AR - 1, 1) = "Y"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>Whether the user has a records-management right (RTNUSERRIGHTS.RIGHTS, Y/N by position).</summary>
    Public Function RTNAppRight(ByVal AR As RTNRIGHT) As Boolean
        Try
            If blnIsAdmin Then Return True
            Dim strRights As String = CStr(DbScalar("SELECT RIGHTS FROM RTNUSERRIGHTS WHERE USERID=@P0", strUserId))
            Return strRights.Length >= AR AndAlso strRights.Substring(AR - 1, 1) = "Y"
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>The empty rights table (SECURITYID, USERID, URIGHTS) dsSecurityRight and the grids fill.</summary>
    Public Function SecurityTableSchema() As DataTable
        Dim dt As New DataTable("SECURITY")
        dt.Columns.Add("SECURITYID", GetType(String))
        dt.Columns.Add("USERID", GetType(String))
        dt.Columns.Add("URIGHTS", GetType(String))
        dt.PrimaryKey = New DataColumn() {dt.Columns("SECURITYID"), dt.Columns("USERID")}
        Return dt
    End Function

    ''' <summary>The table and id column of a file ("FL...") or folder ("FD...") id.</summary>
    Private Function ItemTable(ByVal strId As String, ByRef strIdColumn As String, ByRef strDeleteColumn As String) As String
        If strId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
            strIdColumn = "FOLDERID" : strDeleteColumn = "FOLDERDELETEFLAG"
            Return "FOLDERSTRUCTURE"
        End If
        strIdColumn = "FILEID" : strDeleteColumn = "FILEDELETEFLAG"
        Return "CONTAINER"
    End Function

    ''' <summary>True when the file or folder is in the vault and not deleted.</summary>
    Public Function IsFileFolderExist(ByVal strFileID As String) As Boolean
        Try
            Dim strIdCol As String = "", strDelCol As String = ""
            strFileID = Path.GetFileName(strFileID.Trim)
            If strFileID = "DV" Then Return True
            Dim strTable As String = ItemTable(strFileID, strIdCol, strDelCol)
            Return CInt(DbScalar("SELECT COUNT(*) FROM " & strTable & " WHERE " & strIdCol & "=@P0 AND " & strDelCol & "='N'", strFileID)) > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True while the file or folder is still there (not deleted), so it may be worked on.</summary>
    Public Function IsFileFolderDeleted(ByVal strFileID As String) As Boolean
        Return IsFileFolderExist(strFileID)
    End Function

    ''' <summary>True when a local file or folder is there.</summary>
    Public Function IsFileFolderPhysicallyExist(ByVal strPath As String) As Boolean
        Return File.Exists(strPath) OrElse Directory.Exists(strPath)
    End Function

    ''' <summary>True when the file (or a file under the folder) is checked out by anyone.</summary>
    Public Function IsCheckOut(ByVal strFileID As String) As Boolean
        Try
            strFileID = Path.GetFileName(strFileID)
            If strFileID.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
                Return CInt(DbScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0 AND CHECKOUTFLG=1", strFileID)) > 0
            End If
            Return CInt(DbScalar("SELECT COUNT(*) FROM CONTAINER WHERE FILEID=@P0 AND CHECKOUTFLG=1", strFileID)) > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when the logged-in user has the file or folder checked out.</summary>
    Public Function IsCheckoutByMe(ByVal filefolderId As String) As Boolean
        Try
            Dim strIdCol As String = "", strDelCol As String = ""
            filefolderId = Path.GetFileName(filefolderId)
            Dim strTable As String = ItemTable(filefolderId, strIdCol, strDelCol)
            Return CInt(DbScalar("SELECT COUNT(*) FROM " & strTable & " WHERE " & strIdCol & "=@P0 AND CHECKOUTBY=@P1", filefolderId, strUserId)) = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when a signature request on the document is still open.</summary>
    Public Function IsSignRequest(ByVal strFileID As String) As Boolean
        Try
            Return CInt(DbScalar("SELECT COUNT(*) FROM SIGNREQUEST_FILEINFO WHERE FILEID=@P0", Path.GetFileName(strFileID))) > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when the cabinet only takes documents through its folder template (CABINETRESTRICTION).</summary>
    Public Function IsCabinetRestricted(ByVal strFolderID As String) As Boolean
        Try
            Dim strCabinet As String = CabinetOf(Path.GetFileName(strFolderID))
            Return CInt(DbScalar("SELECT COUNT(*) FROM CABINETRESTRICTION WHERE FOLDERID=@P0", strCabinet)) > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when the two folders get their template from the same folder template.</summary>
    Public Function IsTemplateRestricatedSame(ByVal strSourceID As String, ByVal strTargetID As String) As Boolean
        Try
            Dim strSql As String = "SELECT TEMPLATEID FROM CABINETRESTRICTION WHERE FOLDERID=@P0"
            Return CStr(DbScalar(strSql, CabinetOf(Path.GetFileName(strSourceID)))) = CStr(DbScalar(strSql, CabinetOf(Path.GetFileName(strTargetID))))
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>The cabinet (topmost folder) an item is in.</summary>
    Private Function CabinetOf(ByVal strId As String) As String
        Dim strPath As String = GetPath(strId, "N").Split(">"c)(0)
        If strPath = "FALSE" OrElse strPath = "" Then Return strId
        Return strPath.Trim("\"c).Split("\"c)(0)
    End Function

    ''' <summary>
    ''' True when a profile (or the profile of a folder or file) files its documents by their values
    ''' (a base or dynamic location in PROFILEPROPMAPPING), so its folders are made by the filing.
    ''' </summary>
    Public Function IsAutoFillingApplied(ByVal strId As String) As Boolean
        Try
            Dim strProfile As String = ProfileOf(strId)
            If strProfile = "" Then Return False
            Return CInt(DbScalar("SELECT COUNT(*) FROM PROFILEPROPMAPPING WHERE PROFILEID=@P0 AND MAPPEDTO IN ('BASLOC', 'DYNLOC')", strProfile)) > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when a profile (or any of a comma list) names its files from its values (FLNAME in PROFILEPROPMAPPING).</summary>
    Public Function IsAutoNamingApplied(ByVal strProfiles As String) As Boolean
        Try
            For Each strProfile As String In CStr(strProfiles).Split(","c)
                If strProfile.Trim <> "" AndAlso CInt(DbScalar("SELECT COUNT(*) FROM PROFILEPROPMAPPING WHERE PROFILEID=@P0 AND MAPPEDTO='FLNAME'", strProfile.Trim)) > 0 Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    Private Function ProfileOf(ByVal strId As String) As String
        strId = Path.GetFileName(CStr(strId))
        If strId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
            Return CStr(DbScalarOrNothing("SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", strId) & "").Trim
        ElseIf strId.StartsWith("FL", StringComparison.OrdinalIgnoreCase) Then
            Return CStr(DbScalarOrNothing("SELECT PROFID FROM CONTAINER WHERE FILEID=@P0", strId) & "").Trim
        End If
        Return strId
    End Function

    ''' <summary>True when a workflow may be started on every selected grid row (none is in one already).</summary>
    Public Function IsWorkflowApplicable() As Boolean
        Try
            If objMain Is Nothing OrElse objMain.gvActiveView Is Nothing Then Return False
            For Each intRow As Integer In objMain.gvActiveView.GetSelectedRows()
                Dim strId As String = CStr(objMain.gvActiveView.GetRowCellValue(intRow, "ID"))
                If strId Is Nothing OrElse Not strId.StartsWith("FL") Then Return False
                If CInt(DbScalar("SELECT COUNT(*) FROM CONTAINER WHERE FILEID=@P0 AND WFINSTANCEID IS NOT NULL AND WFINSTANCEID<>0", strId)) > 0 Then Return False
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when every selected grid row is a PDF file.</summary>
    Public Function IsAllPdfFile() As Boolean
        Try
            Dim rows() As Integer = objMain.gvActiveView.GetSelectedRows()
            If rows.Length = 0 Then Return False
            For Each intRow As Integer In rows
                If Not String.Equals(Path.GetExtension(CStr(objMain.gvActiveView.GetRowCellValue(intRow, "NAME"))), ".pdf", StringComparison.OrdinalIgnoreCase) Then Return False
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>True when a local file cannot be opened for writing (another program holds it).</summary>
    Public Function IsFileLocked(ByVal strFile As String) As Boolean
        Try
            Using fs As New FileStream(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return False
        Catch ex As IOException
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Checks a date of a file's index against the range SQL Server's datetime holds; outside it, the value is cleared.</summary>
    Public Sub IsValidSQlDateTime(ByRef value As Object, ByVal dtField As String)
        Try
            If value Is Nothing OrElse IsDBNull(value) OrElse CStr(value) = "" Then Exit Sub
            Dim dt As Date = CDate(value)
            If dt < New Date(1753, 1, 1) OrElse dt > New Date(9999, 12, 31) Then
                WriteLog("Date out of range in " & dtField & ": " & CStr(value))
                value = DBNull.Value
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            value = DBNull.Value
        End Try
    End Sub

    ''' <summary>The next id of a kind: the prefix and the number after the highest one, zero-padded to intLen characters in all.</summary>
    Public Function GETMAXNO(ByVal strTable As String, ByVal strPrefix As String, ByVal intLen As Integer) As String
        Try
            Dim strColumn As String = CStr(DbScalar("SELECT TRIM(RDB$FIELD_NAME) FROM RDB$RELATION_FIELDS WHERE RDB$RELATION_NAME=@P0 AND RDB$FIELD_POSITION=0", strTable.ToUpper(Cl_En)))
            Dim intMax As Integer = 0
            For Each dr As DataRow In objDB.cmdDataTable("SELECT " & strColumn & " FROM " & strTable).Rows
                Dim strNum As String = dr(0).ToString.Trim.Substring(Math.Min(strPrefix.Length, dr(0).ToString.Trim.Length))
                Dim intNum As Integer
                If Integer.TryParse(strNum, intNum) AndAlso intNum > intMax Then intMax = intNum
            Next
            Return strPrefix & (intMax + 1).ToString.PadLeft(intLen - strPrefix.Length, "0"c)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>The database server's date and time.</summary>
    Public Function GetServerDateTime() As Date
        Try
            Return CDate(DbScalar("SELECT GETDATE()"))
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Now
        End Try
    End Function

    ''' <summary>A user's full name, or a group's name, from its id.</summary>
    Public Function GetUserFromUserIndex(ByVal strId As String, ByVal strDefault As String) As String
        Try
            Dim strName As String
            If strId.StartsWith("GR") Then
                strName = CStr(DbScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID=@P0", strId))
            Else
                strName = CStr(DbScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID=@P0", strId))
            End If
            If strName = "-1" Then Return strDefault
            Return strName
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return strDefault
        End Try
    End Function

    ''' <summary>The name of a workflow participant: a user, a group, or a step's role of the process.</summary>
    Public Function GetWFUserGroupName(ByVal strId As String, ByVal intProcessID As Object, ByVal strDefault As String) As String
        Return GetUserFromUserIndex(CStr(strId), strDefault)
    End Function
End Module
