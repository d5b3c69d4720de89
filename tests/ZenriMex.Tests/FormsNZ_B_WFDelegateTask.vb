Imports Xunit

' frmWFDelegateTask from the main window's Delegate on the focused workflow run: the current step
' passes from the user to the one picked; with nobody picked it is refused.
Public Class FormsNZ_B_WFDelegateTask
    <Fact>
    Public Sub StepGoesToThePickedUser()
        StartClient()
        For Each t As String In {"WFINSTANCEDDETAILS WHERE INSTANCEID=94", "WFINSTANCEMASTER WHERE INSTANCEID=94", "WFSTEPS WHERE WFID=94", "WFMASTER WHERE WFID=94"}
            Exec("DELETE FROM " & t)
        Next
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0096'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE, READONLYUSER) VALUES ('UR0096', 'carol96', 'Carol', '1', 1, 0)")
        Exec("INSERT INTO WFMASTER (WFID, WFNAME) VALUES (94, 'Contracts')")
        Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES ('ST94A', 94, 'Review', 'UR0001', 0)")
        Exec("INSERT INTO WFINSTANCEDDETAILS (INSTANCEID, STEPID, PREVPROCESSID, PARTICIPANTS, ASSIGNEDDATE) VALUES (94, 'ST94A', 0, 'UR0001', CURRENT_TIMESTAMP)")
        Exec("INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, CURRENTSTEP, DOCIDS, INITIATEDBY, INITIATEDATE, PROCESSID, INSTANCELOCK) " &
             "SELECT 94, 94, 'ST94A', '', 'UR0001', CURRENT_TIMESTAMP, MAX(PROCESSID), 0 FROM WFINSTANCEDDETAILS WHERE INSTANCEID=94")
        ' the run focused in the main window's workflow list
        Dim dt As New DataTable
        dt.Columns.Add("INSTANCEID", GetType(Integer))
        dt.Rows.Add(94)
        Dim grid As New DevExpress.XtraGrid.GridControl
        Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
        grid.MainView = view
        grid.DataSource = dt
        Dim oldView = ZenriMex.MainModule.objMain.gvActiveView
        ZenriMex.MainModule.objMain.gvActiveView = view
        view.FocusedRowHandle = 0
        OnDialog("frmWFDelegateTask") = Later(Sub(f)
                                                  Dim frm = CType(f, ZenriMex.frmWFDelegateTask)
                                                  frm.btnSave.PerformClick()
                                                  frm.cmbUser.EditValue = "UR0096"
                                                  frm.btnSave.PerformClick()
                                                  If frm.Visible Then frm.Close()
                                              End Sub)
        Try
            ZenriMex.MainModule.objMain.tbWFDelegateTask.PerformClick()
        Finally
            ZenriMex.MainModule.objMain.gvActiveView = oldView
            grid.Dispose()
        End Try
        Assert.Equal({DVCommon.ModMain.Message("W15")}, Messages.ToArray)
        Assert.Equal("UR0096", Scalar("SELECT TRIM(PARTICIPANTS) FROM WFINSTANCEDDETAILS WHERE INSTANCEID = 94"))
    End Sub
End Class
