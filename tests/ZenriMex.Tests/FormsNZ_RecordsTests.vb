Imports Xunit

' frmRecords: a record opened from a task's documents shows its record series.
Public Class FormsNZ_RecordsTests
    <Fact>
    Public Sub RecordShowsItsSeries()
        Start()
        Dim strFolder As String = NewCabinet(Unique("Records"))
        Dim strFile As String = "FL" & (90000000 + New Random().Next(9999999)).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG) VALUES (@ID, 'contract.pdf', @FD, 'UR0001', 1, 'N')", "ID", strFile, "FD", strFolder)
        Exec("DELETE FROM RTNRECORDSERIES WHERE SERIESID = 9101")
        Exec("INSERT INTO RTNRECORDSERIES (SERIESID, SERIESTITLE, YEARLABEL) VALUES (9101, 'Contracts', '7 Years')")
        Exec("INSERT INTO RTNFILERECORD (FILEID, SERIESID, ASSIGNEDBY, ASSIGNEDDATE) VALUES (@ID, 9101, 'UR0001', CURRENT_TIMESTAMP)", "ID", strFile)
        Dim dt As New DataTable
        dt.Columns.Add("FILEID")
        dt.Rows.Add(strFile)
        Dim strShown As String = Nothing
        Dim blnNext As Boolean = True
        OnDialog("frmRecords") = Sub(f)
                                     Dim frm = DirectCast(f, ZenriMex.frmRecords)
                                     strShown = frm.lblDetails.Text
                                     blnNext = frm.cmdNext.Enabled
                                     frm.cmdClose.PerformClick()
                                 End Sub
        ZenriMex.frmRecords.CallRecodsForm("S", 1, strFile, dt, 0, New ArrayList From {strFile}, False)
        Assert.Contains("Record series: Contracts", strShown)
        Assert.False(blnNext)
    End Sub
End Class
