Imports Xunit

' frmAIServiceLog (the main window's AI Service Log): the AI calls of the last 30 days, older ones once the
' period is widened.
Public Class FormsAMTests_B_AIServiceLog
    <Fact>
    Public Sub TheLogListsTheCallsOfThePeriodChosen()
        Start()
        MainWindow()
        Dim strRecent As String = Unique("recent") & ".pdf", strOld As String = Unique("old") & ".pdf"
        For Each c In {(strRecent, -2, 120), (strOld, -60, 500)}
            Exec("INSERT INTO AI_TRANSACTLOG (USERID, FILENAME, TRANSDATE, TOTALTOKENS, STATUS) VALUES ('UR0001', @N, @D, @T, 'Success')", "N", c.Item1, "D", Date.Now.AddDays(c.Item2), "T", c.Item3)
        Next
        Dim shown As New List(Of String())
        OnDialog("frmAIServiceLog") = Sub(f)
                                          Dim frm = CType(f, ZenriMex.frmAIServiceLog)
                                          Dim gd = FieldOf(Of DevExpress.XtraGrid.GridControl)(frm.AiServiceLog1, "gdLog")
                                          shown.Add(CType(gd.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DOCUMENT"))).ToArray)
                                          FieldOf(Of DevExpress.XtraEditors.DateEdit)(frm.AiServiceLog1, "dtFrom").DateTime = Date.Today.AddDays(-90)
                                          FieldOf(Of DevExpress.XtraEditors.SimpleButton)(frm.AiServiceLog1, "_btnShow").PerformClick()
                                          shown.Add(CType(gd.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DOCUMENT"))).ToArray)
                                          frm.Close()
                                      End Sub
        ZenriMex.MainModule.objMain.mnuAIServiceLog.PerformClick()
        Assert.Equal(2, shown.Count)
        Assert.Contains(strRecent, shown(0))
        Assert.DoesNotContain(strOld, shown(0))
        Assert.Contains(strRecent, shown(1))
        Assert.Contains(strOld, shown(1))
    End Sub
End Class
