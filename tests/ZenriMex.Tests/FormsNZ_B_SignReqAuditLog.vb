Imports Xunit

' frmSignReq_AuditLog from the main window's Signature Log: Purge asks for a day and, once
' confirmed, the requests sent before it leave the log with their signers and events; later ones stay.
Public Class FormsNZ_B_SignReqAuditLog
    <Fact>
    Public Sub PurgeRemovesTheRequestsBeforeTheDay()
        StartClient()
        Dim strOld As String = "T" & Guid.NewGuid.ToString("N"), strNew As String = "T" & Guid.NewGuid.ToString("N")
        For Each p As Object() In {New Object() {strOld, Today.AddDays(-40)}, New Object() {strNew, Today.AddDays(-2)}}
            Exec("INSERT INTO SIGNREQUEST_HISTORY (TOKENID, USERID, USERNAME, CREATEDDATE, STATUS) VALUES (@T, 'UR0001', 'admin', @D, '2')", "T", p(0), "D", p(1))
            Exec("INSERT INTO SIGNREQHISTORY_RECIPIENT (TOKENID, RECIPIENTNAME, RECIPIENTEMAILID, RECP_ORDER) VALUES (@T, 'Ann', 'ann@example.org', 1)", "T", p(0))
            Exec("INSERT INTO SIGNREQHISTORY_EVENTLOG (TOKENID, RECIPIENTEMAILID, ACTIVITYDATE, ACTIVITY) VALUES (@T, 'ann@example.org', @D, 'Signed')", "T", p(0), "D", p(1))
        Next
        Answers.Enqueue(Windows.Forms.DialogResult.Yes)
        OnDialog("frmSignReqAud_Purge") = Later(Sub(f)
                                              Dim dlg = CType(f, ZenriMex.frmSignReqAud_Purge)
                                              dlg.dtpPurgeDate.DateTime = Today.AddDays(-10)
                                              dlg.AcceptButton.PerformClick()
                                          End Sub)
        OnDialog("frmSignReq_AuditLog") = Later(Sub(f)
                                              Dim frm = CType(f, ZenriMex.frmSignReq_AuditLog)
                                              GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.hypPurge, {EventArgs.Empty})
                                              frm.Close()
                                          End Sub)
        ZenriMex.MainModule.objMain.tbtnSignReqAuditLog.PerformClick()
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SIGNREQHISTORY_EVENTLOG WHERE TOKENID = @T", "T", strOld))
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SIGNREQUEST_HISTORY WHERE TOKENID = @T", "T", strOld))
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM SIGNREQHISTORY_EVENTLOG WHERE TOKENID = @T", "T", strNew))
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM SIGNREQHISTORY_RECIPIENT WHERE TOKENID = @T", "T", strNew))
    End Sub
End Class
