Imports System.Windows.Forms
Imports Xunit

' The main window's archive (J-018m-62): Archive of a grid document moves it into the archive
' cabinet (FD99999998) and keeps where it came from, the Archive Log lists it, Reinstate brings it
' back; and records (J-018m-61): View Record shows a record's series in the Retention tab, Records
' Management lists the record series.
Public Class MainTests_E_ShareArchive
    Private Const ArchiveId As String = "FD99999998"

    <Fact>
    Public Sub ArchiveMovesTheDocumentAwayAndReinstateBringsItBack()
        Using w As New MainBWindow("Archive")
            Dim strName As String = Unique("Ledger") & ".pdf"
            Dim strId As String = w.AddDocument(strName, IO.File.ReadAllBytes(NewPdf("ledger")))
            ' the archive cabinet, where an install has one
            Dim blnMade As Boolean = Scalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERID = @A", "A", ArchiveId) = "0"
            If blnMade Then Exec("INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, OWNERID, FOLDERDELETEFLAG, SECURITYID, AUDITID, FOLDERCREATEDATE) " &
                                 "SELECT @A, 'Archive', OWNERID, 'N', SECURITYID, AUDITID, CURRENT_TIMESTAMP FROM FOLDERSTRUCTURE WHERE FOLDERID = @C", "A", ArchiveId, "C", w.CabinetId)
            Try
                w.ShowCabinet(1)
                w.SelectDocument(strId)
                Answers.Enqueue(DialogResult.Yes)
                w.Frm.popArchiveGrid.PerformClick()
                Assert.Equal(ArchiveId, Scalar("SELECT TRIM(FOLDERID) FROM CONTAINER WHERE FILEID = @F", "F", strId))
                Assert.Equal(w.CabinetId & " UR0001", Scalar("SELECT TRIM(ORIGINALFOLDERID) || ' ' || TRIM(ARCHIVEDBY) FROM ARCHIVEDFILEFOLDER WHERE FFID = @F", "F", strId))

                Dim logged As New List(Of String)
                OnDialog("XtraForm") = Sub(f)
                                           Try
                                               Dim grid = Inside(Of DevExpress.XtraGrid.GridControl)(f).Single
                                               For Each dr As DataRow In CType(grid.DataSource, DataTable).Rows
                                                   If CStr(dr("FFID")).Trim = strId Then logged.Add(CStr(dr("NAME")) & "|" & CStr(dr("ARCHIVEDBY")).Trim)
                                               Next
                                           Finally
                                               f.Close()
                                           End Try
                                       End Sub
                w.Frm.mnuArchiveLog.PerformClick()
                Assert.Equal({strName & "|admin"}, logged.ToArray)

                ' the archive cabinet shown, the document chosen there
                w.Frm.RefreshTree(w.Frm.Getnode("DV"))
                w.Frm.trvExplorer.SetFocusedNode(w.Frm.trvExplorer.FindNodeByFieldValue("PATH", ArchiveId))
                MainBWindow.WaitFor(Function() w.Frm.gvActiveView IsNot Nothing AndAlso w.Frm.gvActiveView.RowCount >= 1)
                w.SelectDocument(strId)
                w.Frm.popUnachiveGrid.PerformClick()
                Assert.Equal(w.CabinetId, Scalar("SELECT TRIM(FOLDERID) FROM CONTAINER WHERE FILEID = @F", "F", strId))
                Assert.Equal("0", Scalar("SELECT COUNT(*) FROM ARCHIVEDFILEFOLDER WHERE FFID = @F", "F", strId))
            Finally
                Exec("UPDATE CONTAINER SET FOLDERID = @C WHERE FILEID = @F", "C", w.CabinetId, "F", strId)
                Exec("DELETE FROM ARCHIVEDFILEFOLDER WHERE FFID = @F", "F", strId)
                If blnMade Then Exec("DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID = @A", "A", ArchiveId)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ViewRecordShowsTheSeriesOfTheRecord()
        Using w As New MainBWindow("Record view")
            Dim intSeries As Integer = 70000 + New Random().Next(9999)
            Dim strTitle As String = Unique("Contracts")
            Exec("INSERT INTO RTNRECORDSERIES (SERIESID, SERIESPARENTID, SERIESTITLE, SERIESDESC, YEARLABEL, BASEDATELABEL) VALUES (@S, 0, @T, 'signed contracts', '7 Years', 'Signed')", "S", intSeries, "T", strTitle)
            Dim strId As String = w.AddDocument(Unique("Contract") & ".pdf", IO.File.ReadAllBytes(NewPdf("contract")))
            Exec("INSERT INTO RTNFILERECORD (FILEID, SERIESID, ASSIGNEDBY, ASSIGNEDDATE) VALUES (@F, @S, 'UR0001', CURRENT_TIMESTAMP)", "F", strId, "S", intSeries)
            Exec("UPDATE CONTAINER SET DOCUMENTTYPE = 1 WHERE FILEID = @F", "F", strId)
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            w.Frm.popViewRecordGrid.PerformClick()
            Assert.Equal("TPRETENTION", w.Frm.TabInfo.SelectedTabPage.Name.ToUpperInvariant)
            Assert.Equal(strTitle, w.Frm.lblRecTitle.Text)
            Assert.Equal("7 Years", w.Frm.lblRTNDurationValue.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RecordsManagementListsTheRecordSeries()
        Using w As New MainBWindow("Record series")
            Dim intSeries As Integer = 80000 + New Random().Next(9999)
            Dim strTitle As String = Unique("Payroll")
            Exec("INSERT INTO RTNRECORDSERIES (SERIESID, SERIESPARENTID, SERIESTITLE, YEARLABEL) VALUES (@S, 0, @T, '10 Years')", "S", intSeries, "T", strTitle)
            Dim titles As New List(Of String)
            OnDialog("XtraForm") = Sub(f)
                                       Try
                                           Dim ctl = Inside(Of ZenriMex.RTNRecordSeries)(f).Single
                                           For Each dr As DataRow In CType(ctl.gdRecordSeries.DataSource, DataTable).Rows
                                               titles.Add(CStr(dr("SERIESTITLE")))
                                           Next
                                       Finally
                                           f.Close()
                                       End Try
                                   End Sub
            w.Frm.mnuRecordMgt.PerformClick()
            Assert.Contains(strTitle, titles)
        End Using
    End Sub
End Class
