Imports Xunit

' frmArchive (the main window's Archive and Delete Policies): the policies and the files each has due now.
Public Class FormsAMTests_B_Archive
    <Fact>
    Public Sub APolicyShowsOnlyTheFilesOlderThanItsDays()
        Start()
        MainWindow()
        Dim strCab As String = NewCabinet(Unique("Retention"))
        Dim s As String = Guid.NewGuid.ToString("N").Substring(0, 7)
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILECREATEDDATE) VALUES (@ID, 'old.txt', @FD, 'UR0001', @D)", "ID", "FLO" & s, "FD", strCab, "D", Date.Now.AddDays(-100))
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILECREATEDDATE) VALUES (@ID, 'new.txt', @FD, 'UR0001', @D)", "ID", "FLN" & s, "FD", strCab, "D", Date.Now.AddDays(-5))
        Exec("INSERT INTO ARCHIVEDELETEPOLICY (FOLDERID, POLICYACTION, AFTERDAYS, DATEBASIS) VALUES (@FD, 0, 30, 0)", "FD", strCab)
        Dim due As New List(Of String)
        OnDialog("frmArchive") = Sub(f)
                                     Dim frm = CType(f, ZenriMex.frmArchive)
                                     Dim grids = Inside(Of DevExpress.XtraGrid.GridControl)(frm.ctlArc)
                                     Dim gvPolicy = CType(grids(0).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                                     gvPolicy.FocusedRowHandle = gvPolicy.LocateByValue("FOLDERID", strCab)
                                     For Each dr As DataRow In CType(grids.Last.DataSource, DataTable).Rows
                                         due.Add(CStr(dr("FILENAME")))
                                     Next
                                     frm.cmdCancel.PerformClick()
                                 End Sub
        ZenriMex.MainModule.objMain.mnuArchiveDelete.PerformClick()
        Assert.Equal({"old.txt"}, due.ToArray)
    End Sub
End Class
