Imports System.Windows.Forms
Imports Xunit

' frmPurgeAudit (the server manager's audit viewer opens it): audit entries before the chosen day
' go, that day's and later ones stay.
Public Class FormsNZ_A_PurgeAudit
    <Fact>
    Public Sub EntriesBeforeTheDateArePurged()
        Start()
        Dim strFile As String = "FL" & New Random().Next(10000000, 99999999).ToString
        For Each d As Date In {New Date(2001, 3, 4, 23, 0, 0), New Date(2001, 3, 5, 9, 0, 0)}
            Exec("INSERT INTO AUDITEVENT (FILEID, USERID, EVENTID, EVENTTIME) VALUES (@ID, 'UR0001', 1, @T)", "ID", strFile, "T", d)
            Exec("INSERT INTO PERMANENTDELTRAIL (FILEID, USERID, EVENT, EVENTTIME) VALUES (@ID, 'UR0001', 1, @T)", "ID", strFile, "T", d)
        Next
        Answers.Enqueue(DialogResult.Yes)
        Using frm As New ZenriMex.frmPurgeAudit
            frm.Show()
            frm.dtpPurgeDate.DateTime = New Date(2001, 3, 5)
            frm.cmdPurge.PerformClick()
        End Using
        Assert.Equal("2001-03-05", Scalar("SELECT LIST(CAST(CAST(EVENTTIME AS DATE) AS VARCHAR(10))) FROM AUDITEVENT WHERE FILEID = @ID", "ID", strFile))
        Assert.Equal("2001-03-05", Scalar("SELECT LIST(CAST(CAST(EVENTTIME AS DATE) AS VARCHAR(10))) FROM PERMANENTDELTRAIL WHERE FILEID = @ID", "ID", strFile))
    End Sub
End Class
