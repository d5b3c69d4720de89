''' <summary>
''' A request sent to recipients to sign documents, identified by its token. The request is kept
''' in SIGNREQUEST_HISTORY with its recipients (SIGNREQHISTORY_RECIPIENT), files
''' (SIGNREQHISTORY_FILEINFO) and what happened to it (SIGNREQHISTORY_EVENTLOG); while it is open
''' its files are also listed in SIGNREQUEST_FILEINFO. STATUS is "0" not started, "1" in process,
''' "2" completed, "3" cancelled.
''' </summary>
Public Class SignRequestMaster
    Implements IDisposable

    Private Const STATUS_COMPLETED As String = "2"
    Private Const STATUS_CANCELLED As String = "3"

    Public Property TokenID As String = ""
    Public Property UserName As String = ""
    Public Property CreatedDate As Date?
    Public Property STATUS As String = ""
    Public Property ReqPswd As Boolean
    Public Property Password As String = ""
    Public Property Expiry As Boolean
    Public Property ExpiryDate As Date?
    Public Property SignFileInfo As New List(Of SignRequest_FileInfo)
    Public Property SignRecipient As New List(Of SignRequest_Recipient)
    Public Property SignReqHistoryEventlog As New List(Of SignRequest_EventLog)

    ''' <summary>Loads the request with this token, its files, recipients and events. False when
    ''' there is no such request. With Flag 1 (view only) the password is left out.</summary>
    Public Function GetAllDetailsSignRequest(ByVal TokenID As String, ByVal Flag As Short) As Boolean
        Dim dt As DataTable = BLData.Table("SELECT * FROM SIGNREQUEST_HISTORY WHERE TOKENID=@TOKENID", "@TOKENID", TokenID)
        If dt.Rows.Count = 0 Then Return False
        Dim r As DataRow = dt.Rows(0)
        Me.TokenID = TokenID
        UserName = Str(r, "USERNAME")
        CreatedDate = DateOf(r, "CREATEDDATE")
        STATUS = Str(r, "STATUS")
        ReqPswd = Bool(r, "REQPSWD")
        Password = If(Flag = 1, "", Str(r, "PASSWORD"))
        Expiry = Bool(r, "EXPIRY")
        ExpiryDate = DateOf(r, "EXPIRYDATE")
        SignFileInfo.Clear()
        For Each f As DataRow In BLData.Table("SELECT FILEID, FILENAMEPATH FROM SIGNREQHISTORY_FILEINFO WHERE TOKENID=@TOKENID", "@TOKENID", TokenID).Rows
            SignFileInfo.Add(New SignRequest_FileInfo With {.FileID = Str(f, "FILEID"), .FileName = IO.Path.GetFileName(Str(f, "FILENAMEPATH").Replace("\"c, "/"c))})
        Next
        SignRecipient.Clear()
        For Each p As DataRow In BLData.Table("SELECT * FROM SIGNREQHISTORY_RECIPIENT WHERE TOKENID=@TOKENID ORDER BY RECP_ORDER", "@TOKENID", TokenID).Rows
            SignRecipient.Add(New SignRequest_Recipient With {.RecipientName = Str(p, "RECIPIENTNAME"), .RecipientEmailID = Str(p, "RECIPIENTEMAILID"),
                              .Status = Str(p, "STATUS"), .SentOn = DateOf(p, "SENTON"), .LastActivityDate = DateOf(p, "LASTACTIVITYDATE")})
        Next
        SignReqHistoryEventlog.Clear()
        For Each ev As DataRow In BLData.Table("SELECT SE.*, SR.RECIPIENTNAME FROM SIGNREQHISTORY_EVENTLOG SE LEFT JOIN SIGNREQHISTORY_RECIPIENT SR ON SR.TOKENID=SE.TOKENID AND SR.RECIPIENTEMAILID=SE.RECIPIENTEMAILID WHERE SE.TOKENID=@TOKENID ORDER BY SE.ACTIVITYDATE", "@TOKENID", TokenID).Rows
            SignReqHistoryEventlog.Add(New SignRequest_EventLog With {.FileID = Str(ev, "FILEID"), .FileName = Str(ev, "FILENAME"), .ActivityDate = DateOf(ev, "ACTIVITYDATE"),
                                       .IPAddress = Str(ev, "IPADRESS"), .Device = Str(ev, "DEVICE"), .Activity = Str(ev, "ACTIVITY"), .RecipientName = Str(ev, "RECIPIENTNAME")})
        Next
        Return True
    End Function

    ''' <summary>Stores this object's password and expiry settings (<see cref="ReqPswd"/>,
    ''' <see cref="Password"/>, <see cref="Expiry"/>, <see cref="ExpiryDate"/>) on the request.</summary>
    Public Sub UpdatePass_Expiry(ByVal TokenID As String)
        BLData.Execute("UPDATE SIGNREQUEST_HISTORY SET REQPSWD=@REQPSWD, PASSWORD=@PASSWORD, EXPIRY=@EXPIRY, EXPIRYDATE=@EXPIRYDATE WHERE TOKENID=@TOKENID",
                       "@REQPSWD", ReqPswd, "@PASSWORD", If(ReqPswd, Password, Nothing), "@EXPIRY", Expiry, "@EXPIRYDATE", If(Expiry, CObj(ExpiryDate), Nothing), "@TOKENID", TokenID)
    End Sub

    ''' <summary>Marks the request completed; its files are no longer waiting for signatures.</summary>
    Public Sub SignRequest_completed(ByVal TokenID As String)
        Close(TokenID, STATUS_COMPLETED, "", "Completed")
    End Sub

    ''' <summary>Cancels the request for a user, e.g. when one of its files is checked in.</summary>
    Public Sub CancelRequest(ByVal TokenID As String, ByVal UserID As String)
        Close(TokenID, STATUS_CANCELLED, UserID, "Cancelled")
    End Sub

    Private Sub Close(ByVal TokenID As String, ByVal NewStatus As String, ByVal UserID As String, ByVal Activity As String)
        BLData.Execute("UPDATE SIGNREQUEST_HISTORY SET STATUS=@STATUS WHERE TOKENID=@TOKENID", "@STATUS", NewStatus, "@TOKENID", TokenID)
        BLData.Execute("DELETE FROM SIGNREQUEST_FILEINFO WHERE TOKENID=@TOKENID", "@TOKENID", TokenID)
        BLData.Execute("INSERT INTO SIGNREQHISTORY_EVENTLOG(TOKENID, ACTIVITYDATE, ACTIVITY, RECIPIENTEMAILID) VALUES(@TOKENID, @ACTIVITYDATE, @ACTIVITY, @USERID)",
                       "@TOKENID", TokenID, "@ACTIVITYDATE", Date.Now, "@ACTIVITY", Activity, "@USERID", UserID)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SignFileInfo.Clear()
        SignRecipient.Clear()
        SignReqHistoryEventlog.Clear()
    End Sub
End Class

''' <summary>A file of a sign request.</summary>
Public Class SignRequest_FileInfo
    Public Property FileID As String
    Public Property FileName As String = ""
End Class

''' <summary>A recipient of a sign request and how far they got.</summary>
Public Class SignRequest_Recipient
    Public Property RecipientName As String = ""
    Public Property RecipientEmailID As String = ""
    Public Property Status As String = ""
    Public Property SentOn As Date?
    Public Property LastActivityDate As Date?
End Class

''' <summary>Something that happened to a sign request: who did what, when, from where.</summary>
Public Class SignRequest_EventLog
    Public Property FileID As String = ""
    Public Property FileName As String = ""
    Public Property ActivityDate As Date?
    Public Property IPAddress As String = ""
    Public Property Device As String = ""
    Public Property Activity As String = ""
    Public Property RecipientName As String = ""
End Class
