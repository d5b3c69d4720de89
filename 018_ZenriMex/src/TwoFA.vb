' Handles one-time-password setup and checks for users stored in USERMASTER. Create2FASecret makes
' a new secret, and GenerateURI turns it into an otpauth URI for authenticator apps. SaveTwoFA
' stores that secret encrypted in TWOFACODE. SendCodeByEmail later decrypts it, computes the
' current code and hands it to a stored procedure. VerifyCode checks a typed code, allowing a
' wider time window for emailed codes. Each method logs exceptions and returns a failure value
' instead of throwing.
Imports TwoFactorAuthNet
Imports DVCommon
Public Class TwoFA
    Public Function Create2FASecret(ByVal strobj As String) As String
        Try
            Dim objtwofactor As New TwoFactorAuthNet.TwoFactorAuth("Melranex")
            ' A 160-bit secret is 32 base32 characters, and only the first 16 are kept, giving 80
            ' bits. On failure the method returns "NO".
            Return objtwofactor.CreateSecret(160).Substring(0, 16)
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
            Return "NO"
        End Try

    End Function
    Public Function VerifyCode(ByVal scrt As String, ByVal strobj As String, ByVal vcode As String, Optional Email As Boolean = False) As Boolean
        Try
            ' Hyphens are removed so a secret shown in grouped form still verifies.
            Dim scrt1 As String = scrt.Replace("-", "")
            Dim twoFactor As New TwoFactorAuth(strobj)
            Dim vrfy As Boolean = False
            If Email = True Then
                ' Emailed codes pass when they fall within 20 time steps either side of now, so a
                ' code delayed in delivery is still accepted.
                vrfy = twoFactor.VerifyCode(scrt1, vcode, 20)
            Else
                vrfy = twoFactor.VerifyCode(scrt1, vcode)
            End If
            twoFactor = Nothing
            Return vrfy
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
            Return False
        End Try

    End Function
    Public Function SendCodeByEmail(ByVal userid As String) As Boolean
        Try
            Dim sqlStr As String = "SELECT TWOFACODE FROM USERMASTER WHERE USERID='" & Replace(userid, "'", "''") & "'"
            Dim secret As String
            secret = objDB.cmdExecuteScalar(sqlStr, False).ToString()
            Dim decryscrt As String = ""
            Dim lRet As Boolean = False
            ' The column holds the encrypted value written by SaveTwoFA, so it must be decrypted
            ' before a code can be computed.
            decryscrt = DecryptString(secret, "", lRet)
            Dim vcode As String = New TwoFactorAuthNet.TwoFactorAuth("Melranex").GetCode(decryscrt)

            Dim lstkeys As New ArrayList
            Dim lstvalues As New ArrayList
            lstkeys.Add("VCODE")
            lstvalues.Add(vcode)
            lstkeys.Add("USERID")
            lstvalues.Add(userid)
            ' Parameter names and values are matched by position across the two lists, so their
            ' Add calls must stay paired.
            objDB.storeProcedureNonQuery("SENDCODEBYEMAIL", lstkeys, lstvalues)
            Return True
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
            Return False
        End Try
    End Function
    Public Function SaveTwoFA(ByVal secret As String, ByVal userid As String) As Boolean
        Try
            Dim encysecrt As String = ""
            encysecrt = EncryptString(secret, "ENCRYPTION_KEY_PLACEHOLDER")
            Dim upd As String = "UPDATE USERMASTER SET TWOFACODE='" + encysecrt + "' WHERE USERID='" + Replace(userid, "'", "''") + "'"
            objDB.cmdExecuteNonQuery(upd, Nothing, Nothing, Nothing, Nothing)
            Return True
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
            Return False
        End Try

    End Function
    Public Function GenerateURI(ByVal secret As String, ByVal userid As String) As String
        Try
            Dim issuer As String = "Melranex"
            Dim sqlStr As String = "SELECT USERNAME FROM USERMASTER WHERE USERID='" & Replace(userid, "'", "''") & "'"
            Dim user As String
            user = objDB.cmdExecuteScalar(sqlStr, False).ToString()
            ' The user name is URI-escaped while the secret is inserted as given, so callers must
            ' pass the plain base32 secret rather than the encrypted column value.
            Return "otpauth://totp/" & issuer & ":" & System.Uri.EscapeDataString(user) & "?secret=" & secret & "&issuer=" & issuer
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
            Return False
        End Try
    End Function
End Class
