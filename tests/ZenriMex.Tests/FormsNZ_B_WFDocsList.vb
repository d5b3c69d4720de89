Imports Xunit

' frmWFDocsList from the main window's Documents List on the focused workflow run: the run's
' document and what was done at its step.
Public Class FormsNZ_B_WFDocsList
    <Fact>
    Public Sub RunShowsItsDocumentsAndItsHistory()
        StartClient()
        Dim strFolder As String = NewCabinet(Unique("Invoices"))
        Dim strDoc As String = "FL" & (90000000 + New Random().Next(9999999)).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG) VALUES (@ID, 'invoice.pdf', @FD, 'UR0001', 1, 'N')", "ID", strDoc, "FD", strFolder)
        For Each t As String In {"WFUSERACTIONS WHERE PROCESSID IN (SELECT PROCESSID FROM WFINSTANCEDDETAILS WHERE INSTANCEID=95)", "WFINSTANCEDDETAILS WHERE INSTANCEID=95",
                                  "WFINSTANCEMASTER_LOG WHERE INSTANCEID=95", "WFSTEPTRANSITIONS WHERE STEPID='ST95A'", "WFSTEPS WHERE WFID=95"}
            Exec("DELETE FROM " & t)
        Next
        Exec("INSERT INTO WFINSTANCEMASTER_LOG (INSTANCEID, WFNAME, INITIATEDATE, INITIATEDBY, DOCIDS, DOCNAMES) VALUES (95, 'Invoices', CURRENT_TIMESTAMP, 'admin', @D, 'invoice.pdf')", "D", strDoc)
        Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES ('ST95A', 95, 'Approve', 'UR0001', 0)")
        Exec("INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP, TRANSOCCURSWHEN, ORDERNO) VALUES ('TR95A', 'ST95A', 'Approved', '', 1, 1)")
        Exec("INSERT INTO WFINSTANCEDDETAILS (INSTANCEID, STEPID, PREVPROCESSID, PARTICIPANTS, ASSIGNEDDATE) VALUES (95, 'ST95A', 0, 'UR0001', CURRENT_TIMESTAMP)")
        Exec("INSERT INTO WFUSERACTIONS (PROCESSID, ACTIONBY, TRANSID, COMMENTS, ACTIONDATE) " &
             "SELECT MAX(PROCESSID), 'UR0001', 'TR95A', 'looks right', CURRENT_TIMESTAMP FROM WFINSTANCEDDETAILS WHERE INSTANCEID=95")
        Dim dt As New DataTable
        dt.Columns.Add("INSTANCEID", GetType(Integer))
        dt.Columns.Add("DOCIDS")
        dt.Rows.Add(95, strDoc)
        Dim grid As New DevExpress.XtraGrid.GridControl
        Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
        grid.MainView = view
        grid.DataSource = dt
        Dim main As ZenriMex.frmMain = ZenriMex.MainModule.objMain
        Dim oldView = main.gvActiveView
        main.gvActiveView = view
        view.FocusedRowHandle = 0
        Dim strDocs As String = "", strHistory As String = ""
        OnDialog("frmWFDocsList") = Later(Sub(f)
                                              Dim frm = CType(f, ZenriMex.frmWFDocsList)
                                              strDocs = frm.dvAttachDocs.GetItemList()
                                              If frm.gvUserActions.RowCount > 0 Then strHistory = frm.gvUserActions.GetRowCellValue(0, "STEPNAME") & "|" & frm.gvUserActions.GetRowCellValue(0, "ACTIONBY") & "|" & frm.gvUserActions.GetRowCellValue(0, "TRANSITIONNAME") & "|" & frm.gvUserActions.GetRowCellValue(0, "COMMENTS")
                                              frm.Close()
                                          End Sub)
        Try
            main.tbWFDocList.PerformClick()
        Finally
            main.gvActiveView = oldView
            grid.Dispose()
        End Try
        Assert.Equal(strDoc, strDocs)
        Assert.Equal("Approve|admin|Approved|looks right", strHistory)
    End Sub
End Class
