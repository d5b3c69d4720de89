Imports System.Windows.Forms
Imports Xunit

' frmWFProcess (the older step window): the step's action picked among its transitions and taken;
' the next step is someone else's, so the window closes.
Public Class FormsNZ_WFProcessTests
    <Fact>
    Public Sub PickedActionMovesTheRunToTheNextStep()
        StartClient()
        For Each t As String In {"WFUSERACTIONS WHERE PROCESSID IN (SELECT PROCESSID FROM WFINSTANCEDDETAILS WHERE INSTANCEID=93)", "WFINSTANCEDDETAILS WHERE INSTANCEID=93",
                                  "WFINSTANCEMASTER WHERE INSTANCEID=93", "WFSTEPTRANSITIONS WHERE STEPID LIKE 'ST93%'", "WFSTEPS WHERE WFID=93", "WFMASTER WHERE WFID=93"}
            Exec("DELETE FROM " & t)
        Next
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0093'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME) VALUES ('UR0093', 'payer', 'Payer')")
        Exec("INSERT INTO WFMASTER (WFID, WFNAME) VALUES (93, 'Invoices')")
        Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES ('ST93A', 93, 'Check', 'UR0001', 0)")
        Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES ('ST93B', 93, 'Pay', 'UR0093', 2)")
        Exec("INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP, TRANSOCCURSWHEN, ORDERNO) VALUES ('TR93A', 'ST93A', 'Checked', 'ST93B', 1, 1)")
        Exec("INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP, TRANSOCCURSWHEN, ORDERNO) VALUES ('TR93X', 'ST93A', 'Rejected', '', 1, 2)")
        Exec("INSERT INTO WFINSTANCEDDETAILS (INSTANCEID, STEPID, PREVPROCESSID, PARTICIPANTS, ASSIGNEDDATE) VALUES (93, 'ST93A', 0, 'UR0001', CURRENT_TIMESTAMP)")
        Exec("INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, CURRENTSTEP, DOCIDS, INITIATEDBY, INITIATEDATE, PROCESSID, INSTANCELOCK) " &
             "SELECT 93, 93, 'ST93A', '', 'UR0001', CURRENT_TIMESTAMP, MAX(PROCESSID), 0 FROM WFINSTANCEDDETAILS WHERE INSTANCEID=93")
        Dim tree As DevExpress.XtraTreeList.TreeList = ZenriMex.MainModule.objMain.trvExplorer
        tree.FocusedNode = tree.AppendNode(New Object() {"Assigned to me"}, Nothing, "WFLOWATM")
        Using frm As New ZenriMex.frmWFProcess(93, Nothing)
            frm.Show()
            Assert.Equal(2, frm.rdAction.Properties.Items.Count)
            frm.rdAction.SelectedIndex = 0
            frm.txtComments.Text = "all fine"
            frm.btnSave.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal("all fine", Scalar("SELECT COMMENTS FROM WFUSERACTIONS WHERE TRANSID = 'TR93A' AND ACTIONBY = 'UR0001'"))
        Assert.Equal("ST93B", Scalar("SELECT TRIM(CURRENTSTEP) FROM WFINSTANCEMASTER WHERE INSTANCEID = 93"))
    End Sub
End Class
