Namespace MelranexRequestLink
    ''' <summary>
    ''' A public link through which people outside the vault upload files into a folder
    ''' (REQUESTLINK), identified by a token and opened through the web portal's requestlink.aspx.
    ''' </summary>
    Public Class RequestLink
        Public Property TOKENID As String = ""
        Public Property CREATEDBY As String = ""
        Public Property LOCATIONPATH As String = ""
        Public Property DESTFOLDERID As String = ""
        Public Property REQUIRESENDER As Boolean
        Public Property REQUIREEXPIRY As Boolean
        Public Property REQUIREPASSWORD As Boolean
        Public Property PASSWORD As String = ""
        Public Property EXPIRYDATE As Date
        Public Property REQUIREFILESIZE As Boolean
        Public Property REQUIREEXTENSION As Boolean
        Public Property REQUIREFILECOUNT As Boolean
        ''' <summary>Largest file in MB.</summary>
        Public Property FILESIZE As Integer
        Public Property EXTENSIONS As String = ""
        Public Property FILECOUNT As Integer
        Public Property TITLE As String = ""
        ''' <summary>Users told of uploads, comma-separated IDs.</summary>
        Public Property NOTIFYUSERS As String = ""
        Public Property SUBJECT As String = ""
        Public Property MESSAGE As String = ""
        Public Property EMAILEDTO As String = ""
        Public Property SENDEMAIL As Boolean

        ''' <summary>The user's request link into this folder, if there is one (all columns).</summary>
        Public Function CheckForExistingRequestLink(ByVal FolderID As String, ByVal UserID As String) As DataTable
            Return BLData.Table("SELECT * FROM REQUESTLINK WHERE DESTFOLDERID=@DESTFOLDERID AND CREATEDBY=@CREATEDBY ORDER BY CREATIONDATE DESC", "@DESTFOLDERID", FolderID, "@CREATEDBY", UserID)
        End Function

        ''' <summary>Stores the link: a new token is added, a known one is changed.</summary>
        Public Sub SaveRequestLink(ByVal Mode As RequestSaveMode, ByVal objLink As RequestLink)
            With objLink
                Dim args() As Object = {"@CREATEDBY", .CREATEDBY, "@LOCATIONPATH", .LOCATIONPATH, "@DESTFOLDERID", .DESTFOLDERID, "@REQUIRESENDER", .REQUIRESENDER,
                    "@REQUIREEXPIRY", .REQUIREEXPIRY, "@REQUIREPASSWORD", .REQUIREPASSWORD, "@PASSWORD", .PASSWORD, "@EXPIRYDATE", .EXPIRYDATE,
                    "@REQUIREFILESIZE", .REQUIREFILESIZE, "@REQUIREEXTENSION", .REQUIREEXTENSION, "@REQUIREFILECOUNT", .REQUIREFILECOUNT, "@FILESIZE", .FILESIZE,
                    "@EXTENSIONS", .EXTENSIONS, "@FILECOUNT", .FILECOUNT, "@TITLE", .TITLE, "@NOTIFYUSERS", .NOTIFYUSERS, "@SUBJECT", .SUBJECT, "@MESSAGE", .MESSAGE,
                    "@EMAILEDTO", .EMAILEDTO, "@SENDEMAIL", .SENDEMAIL, "@TOKENID", .TOKENID}
                If CInt(BLData.Scalar("SELECT COUNT(*) FROM REQUESTLINK WHERE TOKENID=@TOKENID", "@TOKENID", .TOKENID)) = 0 Then
                    BLData.Execute("INSERT INTO REQUESTLINK(CREATEDBY, LOCATIONPATH, DESTFOLDERID, REQUIRESENDER, REQUIREEXPIRY, REQUIREPASSWORD, PASSWORD, EXPIRYDATE, REQUIREFILESIZE, REQUIREEXTENSION, REQUIREFILECOUNT, FILESIZE, EXTENSIONS, FILECOUNT, TITLE, NOTIFYUSERS, SUBJECT, MESSAGE, EMAILEDTO, SENDEMAIL, TOKENID, CREATIONDATE) " &
                                   "VALUES(@CREATEDBY, @LOCATIONPATH, @DESTFOLDERID, @REQUIRESENDER, @REQUIREEXPIRY, @REQUIREPASSWORD, @PASSWORD, @EXPIRYDATE, @REQUIREFILESIZE, @REQUIREEXTENSION, @REQUIREFILECOUNT, @FILESIZE, @EXTENSIONS, @FILECOUNT, @TITLE, @NOTIFYUSERS, @SUBJECT, @MESSAGE, @EMAILEDTO, @SENDEMAIL, @TOKENID, @CREATIONDATE)",
                                   args.Concat(New Object() {"@CREATIONDATE", Date.Now}).ToArray())
                Else
                    BLData.Execute("UPDATE REQUESTLINK SET CREATEDBY=@CREATEDBY, LOCATIONPATH=@LOCATIONPATH, DESTFOLDERID=@DESTFOLDERID, REQUIRESENDER=@REQUIRESENDER, REQUIREEXPIRY=@REQUIREEXPIRY, REQUIREPASSWORD=@REQUIREPASSWORD, PASSWORD=@PASSWORD, EXPIRYDATE=@EXPIRYDATE, " &
                                   "REQUIREFILESIZE=@REQUIREFILESIZE, REQUIREEXTENSION=@REQUIREEXTENSION, REQUIREFILECOUNT=@REQUIREFILECOUNT, FILESIZE=@FILESIZE, EXTENSIONS=@EXTENSIONS, FILECOUNT=@FILECOUNT, TITLE=@TITLE, NOTIFYUSERS=@NOTIFYUSERS, SUBJECT=@SUBJECT, MESSAGE=@MESSAGE, EMAILEDTO=@EMAILEDTO, SENDEMAIL=@SENDEMAIL WHERE TOKENID=@TOKENID", args)
                End If
            End With
        End Sub
    End Class

    ''' <summary>The report of a file request link.</summary>
    Public Class RequestHistory
        ''' <summary>Three tables: the link (REQUESTLINK, LOCATIONPATH, TITLE, CREATOR, CREATIONDATE,
        ''' REQUIREPASSWORD, EXPIRYDATE, the size, count and extension limits), the people it was
        ''' e-mailed to (ENAME, EMAIL, COMPANY, SENT) and the files uploaded through it (FILENAME,
        ''' SENDER, SENDDATE, IPADDRESS). UserID is the user asking.</summary>
        Public Function GetRequestHistory(ByVal TokenID As String, ByVal UserID As String) As DataSet
            Dim ds As New DataSet
            Dim link As DataTable = BLData.Table("SELECT L.*, U.FULLNAME AS CREATOR FROM REQUESTLINK L LEFT JOIN USERMASTER U ON U.USERID=L.CREATEDBY WHERE L.TOKENID=@TOKENID", "@TOKENID", TokenID)
            link.Columns.Add("REQUESTLINK", GetType(String))
            For Each r As DataRow In link.Rows
                r("REQUESTLINK") = LinkOf("requestlink.aspx", TokenID)
            Next
            ds.Tables.Add(link)
            Dim first As DataRow = If(link.Rows.Count > 0, link.Rows(0), Nothing)
            ds.Tables.Add(RecipientsOf(If(first Is Nothing, "", Str(first, "EMAILEDTO")), first IsNot Nothing AndAlso Bool(first, "SENDEMAIL")))
            ds.Tables.Add(BLData.Table("SELECT FILENAME, SENDER, SENDDATE, IPADDRESS FROM REQUESTLINK_LOG WHERE TOKENID=@TOKENID ORDER BY SENDDATE", "@TOKENID", TokenID))
            Return ds
        End Function
    End Class
End Namespace
