Namespace MelranexSharedSpaceLink
    ''' <summary>
    ''' A file or folder shared with users inside the vault (SHARED_SPACE): who shared it, with whom
    ''' (comma-separated user IDs), the rights as a Y/N string (one letter per right) and an
    ''' optional expiry.
    ''' </summary>
    Public Class SharedSpace
        Implements IDisposable

        Public Property SHAREDSPACEID As String = ""
        Public Property FILEFOLDERID As String = ""
        Public Property SHAREDWITH As String = ""
        Public Property SHAREDBY As String = ""
        Public Property ACCESSRIGHTS As String = ""
        Public Property isExpire As Boolean
        Public Property EXPIRYDATE As Date?

        Public Sub New()
        End Sub

        Public Sub New(ByVal SharedSpaceID As String)
            Dim dt As DataTable = BLData.Table("SELECT * FROM SHARED_SPACE WHERE SHAREDSPACEID=@SHAREDSPACEID", "@SHAREDSPACEID", SharedSpaceID)
            If dt.Rows.Count = 0 Then Return
            Dim r As DataRow = dt.Rows(0)
            SHAREDSPACEID = Str(r, "SHAREDSPACEID")
            FILEFOLDERID = Str(r, "FILEFOLDERID")
            SHAREDWITH = Str(r, "SHAREDWITH")
            SHAREDBY = Str(r, "SHAREDBY")
            ACCESSRIGHTS = Str(r, "ACCESSRIGHTS")
            isExpire = Bool(r, "ISEXPIRE")
            If isExpire Then EXPIRYDATE = DateOf(r, "EXPIRYDATE")
        End Sub

        ''' <summary>
        ''' NewMode shares each file or folder of FILEFOLDERID ("♠"-separated IDs) as a space of its
        ''' own; EditMode changes the space SHAREDSPACEID; DeleteMode ends it now; DestroyMode takes
        ''' the user SHAREDBY off the users it is shared with.
        ''' </summary>
        Public Sub SaveSharedSpace(ByVal Mode As SharedSpaceSaveMode, ByVal objSharedSpace As SharedSpace)
            With objSharedSpace
                Select Case Mode
                    Case SharedSpaceSaveMode.NewMode
                        For Each strID As String In .FILEFOLDERID.Split("♠"c)
                            If strID.Trim() = "" Then Continue For
                            Dim lastNo As Object = BLData.Scalar("SELECT MAX(SHAREDSPACEID) FROM SHARED_SPACE")
                            Dim nextNo As Integer = If(lastNo Is Nothing, 0, CInt(Val(CStr(lastNo).Substring(2)))) + 1
                            BLData.Execute("INSERT INTO SHARED_SPACE(SHAREDSPACEID, FILEFOLDERID, SHAREDWITH, SHAREDBY, ACCESSRIGHTS, ISEXPIRE, EXPIRYDATE, CREATEDDATE) VALUES(@SHAREDSPACEID, @FILEFOLDERID, @SHAREDWITH, @SHAREDBY, @ACCESSRIGHTS, @ISEXPIRE, @EXPIRYDATE, @CREATEDDATE)",
                                           "@SHAREDSPACEID", "SS" & nextNo.ToString("00000000"), "@FILEFOLDERID", strID.Trim(), "@SHAREDWITH", .SHAREDWITH, "@SHAREDBY", .SHAREDBY,
                                           "@ACCESSRIGHTS", .ACCESSRIGHTS, "@ISEXPIRE", .isExpire, "@EXPIRYDATE", .EXPIRYDATE, "@CREATEDDATE", Date.Now)
                        Next
                    Case SharedSpaceSaveMode.EditMode
                        BLData.Execute("UPDATE SHARED_SPACE SET SHAREDWITH=@SHAREDWITH, ACCESSRIGHTS=@ACCESSRIGHTS, ISEXPIRE=@ISEXPIRE, EXPIRYDATE=@EXPIRYDATE WHERE SHAREDSPACEID=@SHAREDSPACEID",
                                       "@SHAREDWITH", .SHAREDWITH, "@ACCESSRIGHTS", .ACCESSRIGHTS, "@ISEXPIRE", .isExpire, "@EXPIRYDATE", .EXPIRYDATE, "@SHAREDSPACEID", .SHAREDSPACEID)
                    Case SharedSpaceSaveMode.DeleteMode
                        BLData.Execute("UPDATE SHARED_SPACE SET ISEXPIRE=@ISEXPIRE, EXPIRYDATE=@EXPIRYDATE WHERE SHAREDSPACEID=@SHAREDSPACEID",
                                       "@ISEXPIRE", True, "@EXPIRYDATE", If(.EXPIRYDATE, Date.Now), "@SHAREDSPACEID", .SHAREDSPACEID)
                    Case SharedSpaceSaveMode.DestroyMode
                        Dim strWith As String = Convert.ToString(BLData.Scalar("SELECT SHAREDWITH FROM SHARED_SPACE WHERE SHAREDSPACEID=@SHAREDSPACEID", "@SHAREDSPACEID", .SHAREDSPACEID))
                        Dim rest As String = String.Join(",", strWith.Split(","c).Where(Function(u) u.Trim() <> "" AndAlso Not String.Equals(u.Trim(), objSharedSpace.SHAREDBY, StringComparison.OrdinalIgnoreCase)))
                        BLData.Execute("UPDATE SHARED_SPACE SET SHAREDWITH=@SHAREDWITH WHERE SHAREDSPACEID=@SHAREDSPACEID", "@SHAREDWITH", rest, "@SHAREDSPACEID", .SHAREDSPACEID)
                End Select
            End With
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
