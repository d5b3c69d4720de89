Namespace MelranexSharedLink
    ''' <summary>
    ''' A public link that lets people outside the vault download documents (PUBLICSHARELINK),
    ''' identified by a token and opened through the web portal's sharedlink.aspx.
    ''' </summary>
    Public Class ShareLink
        Public Property TOKENID As String = ""
        Public Property USERID As String = ""
        Public Property REQUIRERECIPIENT As Boolean
        Public Property REQUIREPASSWORD As Boolean
        Public Property PASSWORD As String = ""
        Public Property DISABLEDOWNLOAD As Boolean
        Public Property EXPIRY As Boolean
        Public Property EXPIRYDATE As Date
        ''' <summary>E-mail addresses the link was sent to, separated by ";".</summary>
        Public Property RECIPIENTS As String = ""
        Public Property SUBJECT As String = ""
        Public Property COMMENTS As String = ""
        Public Property CREATIONDATE As Date
        ''' <summary>The shared documents, comma-separated file IDs.</summary>
        Public Property DOCUMENTID As String = ""
        Public Property WATERMARKPDF As Boolean
        Public Property WATERMARKids As String = ""
        Public Property SENDEMAIL As Boolean
        Public Property TWOFA_ENABLE As Boolean

        ''' <summary>The user's link for exactly these documents, if there is one (all columns).</summary>
        Public Function CheckForExistingShareLink(ByVal DocumentID As String, ByVal UserID As String) As DataTable
            Return BLData.Table("SELECT * FROM PUBLICSHARELINK WHERE DOCUMENTID=@DOCUMENTID AND USERID=@USERID ORDER BY CREATIONDATE DESC", "@DOCUMENTID", DocumentID, "@USERID", UserID)
        End Function

        ''' <summary>Stores the link: a new token is added, a known one is changed.</summary>
        Public Sub SaveSharedLink(ByVal Mode As SharedSaveMode, ByVal objLink As ShareLink)
            With objLink
                Dim args() As Object = {"@USERID", .USERID, "@REQUIRERECIPIENT", .REQUIRERECIPIENT, "@REQUIREPASSWORD", .REQUIREPASSWORD, "@PASSWORD", .PASSWORD,
                    "@DISABLEDOWNLOAD", .DISABLEDOWNLOAD, "@EXPIRY", .EXPIRY, "@EXPIRYDATE", .EXPIRYDATE, "@RECIPIENTS", .RECIPIENTS, "@SUBJECT", .SUBJECT,
                    "@COMMENTS", .COMMENTS, "@CREATIONDATE", .CREATIONDATE, "@DOCUMENTID", .DOCUMENTID, "@WATERMARKPDF", .WATERMARKPDF, "@WATERMARKIDS", .WATERMARKids,
                    "@SENDEMAIL", .SENDEMAIL, "@TWOFA_ENABLE", .TWOFA_ENABLE, "@TOKENID", .TOKENID}
                If CInt(BLData.Scalar("SELECT COUNT(*) FROM PUBLICSHARELINK WHERE TOKENID=@TOKENID", "@TOKENID", .TOKENID)) = 0 Then
                    BLData.Execute("INSERT INTO PUBLICSHARELINK(USERID, REQUIRERECIPIENT, REQUIREPASSWORD, PASSWORD, DISABLEDOWNLOAD, EXPIRY, EXPIRYDATE, RECIPIENTS, SUBJECT, COMMENTS, CREATIONDATE, DOCUMENTID, WATERMARKPDF, WATERMARKIDS, SENDEMAIL, TWOFA_ENABLE, TOKENID) " &
                                   "VALUES(@USERID, @REQUIRERECIPIENT, @REQUIREPASSWORD, @PASSWORD, @DISABLEDOWNLOAD, @EXPIRY, @EXPIRYDATE, @RECIPIENTS, @SUBJECT, @COMMENTS, @CREATIONDATE, @DOCUMENTID, @WATERMARKPDF, @WATERMARKIDS, @SENDEMAIL, @TWOFA_ENABLE, @TOKENID)", args)
                Else
                    BLData.Execute("UPDATE PUBLICSHARELINK SET USERID=@USERID, REQUIRERECIPIENT=@REQUIRERECIPIENT, REQUIREPASSWORD=@REQUIREPASSWORD, PASSWORD=@PASSWORD, DISABLEDOWNLOAD=@DISABLEDOWNLOAD, EXPIRY=@EXPIRY, EXPIRYDATE=@EXPIRYDATE, " &
                                   "RECIPIENTS=@RECIPIENTS, SUBJECT=@SUBJECT, COMMENTS=@COMMENTS, CREATIONDATE=@CREATIONDATE, DOCUMENTID=@DOCUMENTID, WATERMARKPDF=@WATERMARKPDF, WATERMARKIDS=@WATERMARKIDS, SENDEMAIL=@SENDEMAIL, TWOFA_ENABLE=@TWOFA_ENABLE WHERE TOKENID=@TOKENID", args)
                End If
            End With
        End Sub
    End Class

    ''' <summary>The report of a share link.</summary>
    Public Class SharedHistory
        ''' <summary>Four tables: the link (SHARELINK, CREATOR, CREATIONDATE, EXPIRY, EXPIRYDATE,
        ''' REQUIREPASSWORD, DISABLEDOWNLOAD, WATERMARKPDF), its documents (NAME, SIZE, PATH), its
        ''' recipients (ENAME, EMAIL, COMPANY, SENT) and what was done through it (FILENAME,
        ''' RECIPIENT, TDATE, TTYPE, IPADDRESS). UserID is the user asking.</summary>
        Public Function GetSharedHistory(ByVal TokenID As String, ByVal UserID As String) As DataSet
            Dim ds As New DataSet
            Dim link As DataTable = BLData.Table("SELECT L.*, U.FULLNAME AS CREATOR FROM PUBLICSHARELINK L LEFT JOIN USERMASTER U ON U.USERID=L.USERID WHERE L.TOKENID=@TOKENID", "@TOKENID", TokenID)
            link.Columns.Add("SHARELINK", GetType(String))
            For Each r As DataRow In link.Rows
                r("SHARELINK") = LinkOf("sharedlink.aspx", TokenID)
            Next
            ds.Tables.Add(link)
            Dim first As DataRow = If(link.Rows.Count > 0, link.Rows(0), Nothing)
            ds.Tables.Add(DocumentsOf(If(first Is Nothing, "", Str(first, "DOCUMENTID"))))
            ds.Tables.Add(RecipientsOf(If(first Is Nothing, "", Str(first, "RECIPIENTS")), first IsNot Nothing AndAlso Bool(first, "SENDEMAIL")))
            ds.Tables.Add(BLData.Table("SELECT FILENAME, RECIPIENT, TDATE, TTYPE, IPADDRESS FROM PUBLICSHARELINK_LOG WHERE TOKENID=@TOKENID ORDER BY TDATE", "@TOKENID", TokenID))
            Return ds
        End Function
    End Class
End Namespace
