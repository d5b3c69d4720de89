' Carries a file's stored versions over when the file is copied or moved to a new destination,
' keeping the FileVersion, Container, FlagAssign and auditevent tables in step with commands sent
' over mySocket. Copy_Version and Move_Version follow the same path: a new destination version
' when blnDupFile and blnCreateVersion are both set, flag copying when only blnDupFile is set,
' then one pass over the source's version rows. That pass registers each row through
' clsVer.Addversion and copies or moves the physical file. Both methods read shared fields such as
' strMaxFileID, objDB and mySocket, and both rebuild arrSource and arrDestination, which in the
' replace case collect path lists instead of sending commands.
Option Strict Off
Option Explicit On

Imports ZenriMex
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient

Namespace Global.ZenleRex
Partial Public Class clsFile

    'Get the maximum file id

    Private Shared Function SqlEsc(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Registers the source's versions against the destination and copies their files with COP5
    ''' commands, leaving the source's version rows in place. DestPath is taken without an
    ''' extension, since sTem1, the source extension, is appended wherever it is used. Returns True
    ''' on success. Any exception is logged, shown when Show_Error is set, and rethrown after the
    ''' open reader is closed.
    ''' </summary>
    Private Shared Function Copy_Version(ByVal sfilepath As String, ByVal DestPath As String, ByVal Rowindex As Integer, Optional ByVal Vnotes As String = "", Optional ByVal creationdt As String = "") As Boolean

        Dim sTem As String
        Dim sTem1 As String

        Dim blnDelete As Boolean = False
        Dim blnVersionFound As Boolean
        Dim NewFileID As String
        ' The source file's base id. Version rows belong to it when the first ten characters of
        ' their fileid match it.
        Dim DupFileid As String = Path.GetFileNameWithoutExtension(sfilepath)

        Dim strDestFID As String
        sTem1 = Path.GetExtension(sfilepath) 'extensionGETfilenameANDextn

        strDestFID = Path.GetFileNameWithoutExtension(DestPath)
        clsVer = New clsVer_Audit
        'this new version if its modify instead of adding new one it rename
        If blnCreateVersion = True Then
            ' Same file with versioning on: the file currently at the destination becomes a
            ' version. Its size comes from strMaxFileID's Container row, and a missing creation
            ' date falls back to today at midnight, written and parsed back in the current
            ' culture.
            If blnDupFile = True Then 'if file is same

                clsVer = New clsVer_Audit
                Dim intFsize As Double
                ' With Option Strict Off, the scalar result converts to Double implicitly.
                intFsize = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & SqlEsc(strMaxFileID) & "'", False)
                If creationdt = "" Then
                    creationdt = Now.Date.ToString
                End If
                NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, intFsize, DateTime.Parse(creationdt), False, Vnotes.ToString(), "")
                AddEvent(strMaxFileID, AuditEvent.VersionCreate, False)
                ' The Container row then takes the size held in dsFile's Container table at
                ' Rowindex, so Rowindex must point at the row for the incoming file.
                objDB.cmdExecuteNonQuery("Update Container set FILESIZE =" & dsFile.Tables("Container").Rows(Rowindex).Item("FILESIZE").ToString() & " where FileID='" & SqlEsc(strMaxFileID.ToString().Trim) & "'", Nothing, Nothing) 'AUG2
                ' CUT5 renames DestPath plus its extension to NewFileID plus extension in the same
                ' folder, with each field ending in '>'. Each send is followed by RecevieMessage,
                ' so replies are read in step with commands.
                mySocket.SendMessage(mySocket.clientsocket, "CUT5" & DestPath & sTem1 & ">" & Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1 & ">") 'Rename1
                mySocket.RecevieMessage()
            End If

        End If

        ' Same file without versioning: strMaxFileID takes on the source's flags. With no source
        ' flags, its own flag rows are removed. Otherwise the first pass inserts a row when none
        ' exist, and each later pass updates all of strMaxFileID's rows to the current flag, so
        ' they end with the last source flag.
        If blnDupFile = True And blnCreateVersion = False Then 'AUG22 PAR1 Added the condition this

            ''''' *******     Flag Data updation for DUPFILE
            Dim fsflag As DataSet
            fsflag = New DataSet
            Dim jk As Integer
            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & SqlEsc(DupFileid) & "'", fsflag, "Flag")
            If fsflag.Tables(0).Rows.Count = 0 Then
                objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & SqlEsc(strMaxFileID.ToString()) & "'", Nothing, Nothing)
            Else
                For jk = 0 To fsflag.Tables(0).Rows.Count - 1
                    If objDB.cmdExecuteScalar("select count(*) from FlagAssign where Fileid ='" & SqlEsc(strMaxFileID.ToString()) & "'", False).ToString() <> "0" Then

                        objDB.cmdExecuteNonQuery("Update FlagAssign set Flagid = '" & SqlEsc(fsflag.Tables(0).Rows(jk).Item(0)) & "' where Fileid ='" & SqlEsc(strMaxFileID.ToString()) & "'", Nothing, Nothing)
                    Else
                        objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & SqlEsc(fsflag.Tables(0).Rows(jk).Item(0)) & "',Null,'" & SqlEsc(strMaxFileID.ToString()) & "')", Nothing, Nothing)
                    End If
                Next
            End If
        End If
        Dim drVersion As FbDataReader = Nothing
        Try
            ' Both lists are rebuilt on every call, so they hold only paths gathered by this call.
            arrDestination = New ArrayList
            arrSource = New ArrayList

            'update the current file prpertUY and RENAME the extra version with new filepath
            'this string huge one for check the old fileid in fileindex nd fileversion
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion  " & _
                            "where substring(fileid from 1 for 10)='" & SqlEsc(DupFileid) & "'"
            ' The Firebird substring(fileid from 1 for 10) selects every version whose id starts
            ' with the source id. No order is set here, unlike in Move_Version.
            drVersion = objDB.cmdExecuteReader(sqlStr)

            While drVersion.Read 'this for get the old fileid
                Dim OldFileID As String
                Dim NewFilenm As String

                blnVersionFound = True
                ' With Option Strict Off, the column value converts to String implicitly.
                OldFileID = drVersion(0)
                If blnDupFile = True Then 'if file is same

                    ' Each old version file is copied to a new version id under the destination
                    ' folder. DestPath is then reassigned to the new full path, extension
                    ' included, and later rows build their paths from that value.
                    If blnCreateVersion = True Then
                        'newly added
                        NewFilenm = Path.GetDirectoryName(sfilepath) & "\" & OldFileID & sTem1

                        NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, drVersion("filesize"), GetServerDateTime(), True, drVersion("versionnote"), "")
                        AddEvent(DupFileid, AuditEvent.VersionCreate, False)
                        DestPath = Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1
                        'Rename2 - the existing version file is copied under the new version number
                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & NewFilenm & ">" & DestPath & ">")
                        mySocket.RecevieMessage()
                    Else
                        ' Replace case. On the first row only, guarded by blnDelete, the
                        ' destination's existing version files are listed in arrDestination, their
                        ' rows are deleted and the container's Versions is reset to '1'. Each path
                        ' is rebuilt from the stored path's folder, the version fileid and the
                        ' stored extension.
                        If blnDelete = False Then
                            Dim drdVersion As FbDataReader

                            drdVersion = objDB.cmdExecuteReader("select * from fileversion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'")
                            Dim OldFilepath As String
                            While drdVersion.Read
                                OldFilepath = Path.GetDirectoryName(drdVersion("filepath"))
                                OldFilepath = OldFilepath & "\" & drdVersion("fileid") & Path.GetExtension(drdVersion("filepath"))
                                arrDestination.Add(OldFilepath) 'DELETE FILEPATH
                            End While
                            drdVersion.Close()
                            drdVersion = Nothing
                            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'", Nothing, Nothing)
                            objDB.cmdExecuteNonQuery("update container set Versions = '1' where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'", Nothing, Nothing) 'AUG3
                            'this for delete the old file version oldfilepath

                            blnDelete = True
                        End If

                        'AUG2 this for updateing the oldverion with new file
                        NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, drVersion("filesize"), GetServerDateTime(), True, drVersion("versionnote"), "")
                        AddEvent(strDestFID, AuditEvent.VersionCreate, False)
                        ' No command is sent here. Instead the pair "old path>new path" is queued
                        ' in arrSource.
                        arrSource.Add(Path.GetDirectoryName(sfilepath) & "\" & OldFileID & sTem1 & ">" & Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1)
                    End If

                Else ' if file is different
                    ' Different file: versions are copied only while the socket is connected. A
                    ' row read while it is down gets neither Addversion nor a file copy.
                    If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then
                        sTem = Path.GetDirectoryName(sfilepath) & "\" & OldFileID & sTem1
                        NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, drVersion("filesize"), GetServerDateTime(), True, drVersion("versionnote"), "")
                        AddEvent(strDestFID, AuditEvent.VersionCreate, False)
                        DestPath = Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1
                        mySocket.SendMessage(mySocket.clientsocket, "COP5" & sTem & ">" & DestPath & ">")
                        mySocket.RecevieMessage()
                    End If
                End If

            End While

            ' The reader must be closed before the queries below open new ones.
            drVersion.Close()
            drVersion = Nothing
            'END here //////////
            'for delete the All the version files
            'And this is for only diffrent file,coz for same files if all version delete then
            'sdtrversion will eq 0 b4 reach the while cndtn for updating the Orginal file
            If blnVersionFound = False Then
                ' With no source versions and a same-file replace, the destination's own version
                ' files are removed with DEL5 and their rows deleted. The DELETE clears every row
                ' with the destination prefix each time it runs.
                If blnDupFile = True And blnCreateVersion = False Then
                    sqlStr = "select fileid from FileVersion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'"
                    Dim drf As FbDataReader
                    drf = objDB.cmdExecuteReader(sqlStr)
                    Dim stNo As String
                    ' stNo holds the destination folder. Each version file there is named by its
                    ' fileid plus the source extension.
                    stNo = Path.GetDirectoryName(DestPath) 'File
                    While drf.Read
                        If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then
                            mySocket.SendMessage(mySocket.clientsocket, "DEL5" & stNo & "\" & drf("fileid") & sTem1 & ">")

                            mySocket.RecevieMessage()
                            sqlStr = "delete from FileVersion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'"
                            objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing)
                        End If
                    End While
                    drf.Close()

                End If
            End If
            'END HERE
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
            ' The reader is closed here too, so an exception does not leave it open before the
            ' exception goes back to the caller.
            If drVersion IsNot Nothing AndAlso Not drVersion.IsClosed Then drVersion.Close()
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Same flow as Copy_Version, but files are moved with CUT5 and each source version row is
    ''' deleted once its file is moved, so the source keeps no versions. It also repoints auditevent
    ''' rows from DupFileid to strMaxFileID, and it neither updates Container sizes nor resets
    ''' Versions. A creationdt of Nothing compares equal to "" in Visual Basic and so falls back to
    ''' today's date.
    ''' </summary>
    Private Shared Function Move_Version(ByVal SfilePath As String, ByVal DestPath As String, ByVal RowIndex As Integer, Optional ByVal Vnotes As String = "", Optional ByVal creationdt As String = Nothing) As Boolean

        ' The lists are reset before the Try, so they are empty even if an early query fails.
        arrDestination = New ArrayList
        arrSource = New ArrayList
        Dim sTem As String
        Dim sTem1 As String

        Dim blnDelete As Boolean = False
        Dim blnVersionFound As Boolean
        Dim NewFileID As String
        Dim DupFileid As String = Path.GetFileNameWithoutExtension(SfilePath)

        Dim strDestFID As String
        sTem1 = Path.GetExtension(SfilePath) 'extensionGETfilenameANDextn

        strDestFID = Path.GetFileNameWithoutExtension(DestPath)
        clsVer = New clsVer_Audit
        'this new version if its modify instead of adding new one it rename
        If blnCreateVersion = True Then
            If blnDupFile = True Then 'if file is same

                Dim intFsize As Double
                intFsize = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & SqlEsc(strMaxFileID) & "'", False)
                If creationdt = "" Then
                    creationdt = Now.Date.ToString
                End If

                '***************

                NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, intFsize, CDate(creationdt), False, Vnotes.ToString(), "")
                ' The event is recorded under the source id here, whereas Copy_Version records it
                ' under strMaxFileID.
                AddEvent(DupFileid, AuditEvent.VersionCreate, False)

                '***************
                mySocket.SendMessage(mySocket.clientsocket, "CUT5" & DestPath & sTem1 & ">" & Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1 & ">")
                ' The reply must be read before any later command is sent on the same socket.
                mySocket.RecevieMessage() ' required
            End If
        End If

        If blnDupFile = True And blnCreateVersion = False Then 'AUG22 PAR1 Added the condition this
            Dim fsflag As DataSet
            fsflag = New DataSet
            Dim jk As Integer
            objDB.cmdDataset("Select * from FlagAssign where fileid = '" & SqlEsc(DupFileid) & "'", fsflag, "Flag")
            If fsflag.Tables(0).Rows.Count = 0 Then
                objDB.cmdExecuteNonQuery("Delete from FlagAssign where Fileid ='" & SqlEsc(strMaxFileID.ToString()) & "'", Nothing, Nothing)
            Else
                For jk = 0 To fsflag.Tables(0).Rows.Count - 1
                    If objDB.cmdExecuteScalar("select count(*) from FlagAssign where Fileid ='" & SqlEsc(strMaxFileID.ToString()) & "'", False).ToString() <> "0" Then

                        objDB.cmdExecuteNonQuery("Update FlagAssign set Flagid = '" & SqlEsc(fsflag.Tables(0).Rows(jk).Item(0)) & "' where Fileid ='" & SqlEsc(strMaxFileID.ToString()) & "'", Nothing, Nothing)
                    Else
                        objDB.cmdExecuteNonQuery("Insert into FlagAssign values ('" & SqlEsc(fsflag.Tables(0).Rows(jk).Item(0)) & "',Null,'" & SqlEsc(strMaxFileID.ToString()) & "')", Nothing, Nothing)
                    End If
                Next
            End If
        End If
        ' Audit events recorded under the source id are moved to strMaxFileID. The same update
        ' runs again at the end of the Try block.
        objDB.cmdExecuteNonQuery("Update auditevent set Fileid ='" & SqlEsc(strMaxFileID) & "' where fileid ='" & SqlEsc(DupFileid) & "'", Nothing, Nothing)
        Dim drVersion As FbDataReader = Nothing
        Try

            'update the current file prpertUY and RENAME the extra version with new filepath
            'this string huge one for check the old fileid in fileindex nd fileversion
            sqlStr = "select fileid, filepath,filesize,filecreatedate,versionnote from FileVersion  " & _
                            "where substring(fileid from 1 for 10)='" & SqlEsc(DupFileid) & "' order by fileid"
            ' Rows come back in ascending fileid order, so versions are moved and given new ids in
            ' that order.
            drVersion = objDB.cmdExecuteReader(sqlStr)

            While drVersion.Read 'this for get the old fileid
                Dim OldFileID As String
                Dim OldFilepath As String
                Dim NewFilenm As String

                blnVersionFound = True
                OldFileID = drVersion(0)
                If blnDupFile = True Then 'if file is same

                    If blnCreateVersion = True Then
                        'newly added
                        NewFilenm = Path.GetDirectoryName(SfilePath) & "\" & OldFileID & sTem1
                        ' The new version id is taken from the destination's base id, strDestFID,
                        ' and recorded with the server's current time.
                        NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, drVersion("filesize"), GetServerDateTime(), True, drVersion("versionnote"), "")
                        AddEvent(strDestFID, AuditEvent.VersionCreate, False)
                        DestPath = Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1
                        'Rename2
                        mySocket.SendMessage(mySocket.clientsocket, "CUT5" & NewFilenm & ">" & DestPath & ">")
                        mySocket.RecevieMessage()

                        ' Once the file is moved, the source version row is deleted by its exact
                        ' id.
                        sqlStr = "delete from fileversion where fileid='" & SqlEsc(OldFileID) & "'"
                        objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing)
                    Else
                        If blnDelete = False Then
                            Dim drdVersion As FbDataReader

                            ' The destination's own version rows are read in fileid order, then
                            ' cleared, before any source version is added.
                            drdVersion = objDB.cmdExecuteReader("select * from fileversion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "' order by fileid")
                            While drdVersion.Read
                                OldFilepath = Path.GetDirectoryName(drdVersion("filepath"))
                                OldFilepath = OldFilepath & "\" & drdVersion("fileid") & Path.GetExtension(drdVersion("filepath"))
                                arrDestination.Add(OldFilepath)
                            End While
                            drdVersion.Close()
                            drdVersion = Nothing
                            objDB.cmdExecuteNonQuery("delete from fileversion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'", Nothing, Nothing)
                            'this for delete the old file version oldfilepath
                            blnDelete = True
                        End If

                        'AUG2 this for updateing the oldverion with new file
                        NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, drVersion("filesize"), GetServerDateTime(), True, drVersion("versionnote"), "")
                        AddEvent(strDestFID, AuditEvent.VersionCreate, False)
                        ' As in Copy_Version, the move is queued as an "old>new" pair in arrSource
                        ' rather than sent.
                        arrSource.Add(Path.GetDirectoryName(SfilePath) & "\" & OldFileID & sTem1 & ">" & Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1)
                    End If

                Else ' if file is different
                    ' Different file: each version is moved and its source row deleted only while
                    ' the socket is connected. Rows read otherwise stay untouched.
                    If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then
                        sTem = Path.GetDirectoryName(SfilePath) & "\" & OldFileID & sTem1
                        NewFileID = clsVer.Addversion(strDestFID, DestPath & sTem1, drVersion("filesize"), GetServerDateTime(), True, drVersion("versionnote"), "")
                        AddEvent(strDestFID, AuditEvent.VersionCreate, False)
                        DestPath = Path.GetDirectoryName(DestPath) & "\" & NewFileID & sTem1
                        mySocket.SendMessage(mySocket.clientsocket, "CUT5" & sTem & ">" & DestPath & ">")
                        mySocket.RecevieMessage()
                        sqlStr = "delete from fileversion where fileid='" & SqlEsc(OldFileID) & "'"
                        objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing)
                    End If
                End If

            End While

            drVersion.Close()
            drVersion = Nothing
            'END here //////////
            'for delete the All the version files
            'And this is for only diffrent file,coz for same files if all version delete then
            'sdtrversion will eq 0 b4 reach the while cndtn for updating the Orginal file
            If blnVersionFound = False Then
                If blnDupFile = True And blnCreateVersion = False Then
                    sqlStr = "select fileid from FileVersion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'"
                    Dim drf As FbDataReader
                    drf = objDB.cmdExecuteReader(sqlStr)
                    While drf.Read
                        If mySocket.IsSocketConnected(mySocket.clientsocket) = True Then
                            ' The DEL5 path is the destination folder plus the version fileid and
                            ' the source extension.
                            mySocket.SendMessage(mySocket.clientsocket, "DEL5" & Path.GetDirectoryName(DestPath) & "\" & drf("fileid") & sTem1 & ">")
                            mySocket.RecevieMessage()
                            sqlStr = "delete from FileVersion where substring(fileid from 1 for 10)='" & SqlEsc(strDestFID) & "'"
                            objDB.cmdExecuteNonQuery(sqlStr, Nothing, Nothing)

                        End If
                    End While
                    drf.Close()
                End If
            End If
            ' The second auditevent update runs after the version pass, just before success is
            ' reported.
            objDB.cmdExecuteNonQuery("Update auditevent set Fileid ='" & SqlEsc(strMaxFileID) & "' where fileid ='" & SqlEsc(DupFileid) & "'", Nothing, Nothing)
            'END HERE

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
            ' On failure the reader is closed before the exception is rethrown, after it is logged
            ' and optionally shown.
            If drVersion IsNot Nothing AndAlso Not drVersion.IsClosed Then drVersion.Close()
            Throw ex
        End Try

    End Function

End Class
End Namespace
