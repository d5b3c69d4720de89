Imports DVCommon

''' <summary>Globals of the signing and workflow dialogs (N-Z).</summary>
Partial Module MainModule

    ''' <summary>The password of the user's own certificate, known once the user has typed his password for a workflow action (frmWFPassword).</summary>
    Public strEndUsrCertpwd As String = ""

    ''' <summary>The signing of a document is recorded (DIGITALSIGNLOG): who, with which certificate, certified or not, why.</summary>
    Public Sub AddSignatureLog(ByVal strFileID As String, ByVal certify As CertifyMethod, ByVal strReason As String, ByVal strCRID As String)
        Try
            objDB.cmdExecuteNonQuery("INSERT INTO DIGITALSIGNLOG (FILEID, USERID, CRID, CERTIFY, REASON, SIGNDATE) VALUES (@FID, @UID, @CRID, @CERT, @REASON, CURRENT_TIMESTAMP)",
                                     New ArrayList From {"FID", "UID", "CRID", "CERT", "REASON"},
                                     New ArrayList From {strFileID, strUserId, If(strCRID = "", CObj(DBNull.Value), CObj(CInt(strCRID))), CInt(certify), If(strReason, "")}, Nothing, Nothing)
            AddEvent(strFileID, AuditEvent.Overwrite, My.Resources.AppVerDigiSignature, AuditAccess.Access, 2)
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub

End Module
