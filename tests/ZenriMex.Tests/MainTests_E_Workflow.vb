Imports System.Windows.Forms
Imports Xunit

' The main window's workflow actions on a run (J-018m-55) and its workflow reports (J-018m-56): a run
' started from the grid's workflow menu on a document of the test's cabinet (Review, then Approve
' after "Approved"), the document's row focused, then the action taken from the grid's workflow menu
' or the window's workflow items, the result checked in the run's rows, the mail sent or the window shown.
Public Class MainTests_E_Workflow

    ''' <summary>A workflow of two steps for a profile, started on a new document from the grid's workflow menu.</summary>
    Private Class Run
        Friend WFID As Integer
        Friend WFName As String
        Friend FileId As String
        Friend Instance As Integer
    End Class

    Private Shared Function StartRun(ByVal w As MainBWindow, Optional ByVal strParticipants As String = "UR0001") As Run
        Dim r As New Run
        r.WFID = 70000 + New Random().Next(29999)
        r.WFName = Unique("Approval")
        Dim strProfile As String = "PF" & r.WFID.ToString.Substring(1)
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@P, @N)", "P", strProfile, "N", Unique("Approval profile"))
        Exec("INSERT INTO WFMASTER (WFID, WFNAME, AVAILABLEPROFILES) VALUES (@W, @N, @P)", "W", r.WFID, "N", r.WFName, "P", strProfile)
        Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES (@S, @W, 'Review', @U, 2)", "S", "ST" & r.WFID & "A", "W", r.WFID, "U", strParticipants)
        Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES (@S, @W, 'Approve', 'UR0001', 2)", "S", "ST" & r.WFID & "B", "W", r.WFID)
        Exec("INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP, TRANSOCCURSWHEN, ORDERNO) VALUES (@T, @S, 'Approved', @N, 0, 1)",
             "T", "TR" & r.WFID, "S", "ST" & r.WFID & "A", "N", "ST" & r.WFID & "B")
        r.FileId = w.AddDocument(Unique("Order") & ".pdf", IO.File.ReadAllBytes(NewPdf("order")))
        Exec("UPDATE CONTAINER SET PROFID = @P WHERE FILEID = @F", "P", strProfile, "F", r.FileId)
        w.ShowCabinet(1)
        w.SelectDocument(r.FileId)
        MenuItem(w, CStr(r.WFID)).PerformClick()
        r.Instance = CInt(Scalar("SELECT WFINSTANCEID FROM CONTAINER WHERE FILEID = @F", "F", r.FileId))
        ' the grid is read again after the start
        MainBWindow.WaitFor(Function() w.Frm.gvActiveView IsNot Nothing AndAlso w.Frm.gvActiveView.RowCount >= 1)
        Return r
    End Function

    ''' <summary>The grid's workflow menu opened (its Popup builds it) and its item of that tag.</summary>
    Private Shared Function MenuItem(ByVal w As MainBWindow, ByVal strTag As String) As DevExpress.XtraBars.BarItem
        GetType(ZenriMex.frmMain).GetMethod("popWorkflow_Popup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(w.Frm, New Object() {w.Frm.popWorkflow, EventArgs.Empty})
        Return w.Frm.popWorkflow.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Select(Function(l) l.Item).First(Function(i) CStr(i.Tag & "") = strTag)
    End Function

    ''' <summary>The dialog's part run when it shows; a guard closes it after 30 s so the run goes on.</summary>
    Private Shared Sub Click(ByVal item As DevExpress.XtraBars.BarItem, ByVal strDialog As String, ByVal act As Action(Of Form))
        OnDialog(strDialog) = Later(act)
        Using guard As New Timer With {.Interval = 30000}
            AddHandler guard.Tick, Sub()
                                       guard.Stop()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                           f.Close()
                                       Next
                                   End Sub
            guard.Start()
            item.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub NextStepOfTheMenuTakesTheActionAndMovesTheRunOn()
        Using w As New MainBWindow("WF next")
            Dim r As Run = StartRun(w)
            w.SelectDocument(r.FileId)
            Dim blnShown As Boolean
            OnDialog("frmWFProcessUserAction") = Later(Sub(f)
                                                           Dim frm = CType(f, ZenriMex.frmWFProcessUserAction)
                                                           frm.txtComments.Text = "looks right"
                                                           frm.btnOK.PerformClick()
                                                       End Sub)
            Click(MenuItem(w, "TR" & r.WFID), "frmWFProcessEx", Sub(f)
                                                                 blnShown = True
                                                                 Dim btn = CType(f, ZenriMex.frmWFProcessEx).pnlBottom.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton).First(Function(b) CStr(b.Tag & "") = "TR" & r.WFID)
                                                                 btn.PerformClick()
                                                             End Sub)
            Assert.True(blnShown)
            Assert.Equal("ST" & r.WFID & "B", Scalar("SELECT TRIM(CURRENTSTEP) FROM WFINSTANCEMASTER WHERE INSTANCEID = @I", "I", r.Instance))
            Assert.Equal("looks right", Scalar("SELECT A.COMMENTS FROM WFUSERACTIONS A JOIN WFINSTANCEDDETAILS D ON D.PROCESSID = A.PROCESSID WHERE D.INSTANCEID = @I AND A.TRANSID = @T",
                                               "I", r.Instance, "T", "TR" & r.WFID))
        End Using
    End Sub

    <Fact>
    Public Sub PriorityMarksTheRunHighAndNormalInTurn()
        Using w As New MainBWindow("WF priority")
            Dim r As Run = StartRun(w)
            w.SelectDocument(r.FileId)
            w.Frm.tbWFPriority.PerformClick()
            Assert.Equal("True", Scalar("SELECT PRIORITY FROM WFINSTANCEMASTER WHERE INSTANCEID = @I", "I", r.Instance))
            w.Frm.tbWFPriority.PerformClick()
            Assert.Equal("False", Scalar("SELECT PRIORITY FROM WFINSTANCEMASTER WHERE INSTANCEID = @I", "I", r.Instance))
        End Using
    End Sub

    <Fact>
    Public Sub TakeOwnershipLocksTheRunToTheUser()
        Using w As New MainBWindow("WF owner")
            Dim r As Run = StartRun(w)
            w.SelectDocument(r.FileId)
            MenuItem(w, "TAKEOWNERSHIP").PerformClick()
            Assert.Equal("1 UR0001", Scalar("SELECT INSTANCELOCK || ' ' || TRIM(INSTANCELOCKBY) FROM WFINSTANCEMASTER WHERE INSTANCEID = @I", "I", r.Instance))
        End Using
    End Sub

    <Fact>
    Public Sub CancelEndsTheRunWithTheReasonGiven()
        Using w As New MainBWindow("WF cancel")
            Dim r As Run = StartRun(w)
            w.SelectDocument(r.FileId)
            Click(MenuItem(w, "CANCELWF"), "Form", Sub(f)
                                                f.Controls("Input").Text = "order withdrawn"
                                                f.DialogResult = DialogResult.OK
                                            End Sub)
            Assert.Equal("1 UR0001 order withdrawn", Scalar("SELECT CANCELLED || ' ' || TRIM(CANCELLEDBY) || ' ' || CANCELCOMMENTS FROM WFINSTANCEMASTER WHERE INSTANCEID = @I", "I", r.Instance))
            Assert.Equal("", Scalar("SELECT WFINSTANCEID FROM CONTAINER WHERE FILEID = @F", "F", r.FileId))
        End Using
    End Sub

    <Fact>
    Public Sub HistoryOfTheGridMenuShowsTheRunsActions()
        Using w As New MainBWindow("WF history")
            Dim r As Run = StartRun(w)
            Exec("INSERT INTO WFUSERACTIONS (PROCESSID, ACTIONBY, TRANSID, COMMENTS, ACTIONDATE) SELECT PROCESSID, 'UR0001', @T, 'first look', CURRENT_TIMESTAMP FROM WFINSTANCEMASTER WHERE INSTANCEID = @I",
                 "T", "TR" & r.WFID, "I", r.Instance)
            w.SelectDocument(r.FileId)
            Dim strRow As String = Nothing
            Click(w.Frm.popWFHistoryGrid, "XtraForm", Sub(f)
                                                          strRow = HistoryRows(f)
                                                          f.Close()
                                                      End Sub)
            Assert.Equal(r.WFName & "|Review|Approved|Administrator|first look", strRow)
        End Using
    End Sub

    <Fact>
    Public Sub EmailReminderMailsTheStepsParticipants()
        Using w As New MainBWindow("WF reminder")
            Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0E55'")
            Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, EMAIL, DELFLAG, ACTIVE, READONLYUSER) VALUES ('UR0E55', 'rita55', 'Rita', 'rita@example.org', '1', 1, 0)")
            Dim r As Run = StartRun(w, "UR0001,UR0E55")
            w.SelectDocument(r.FileId)
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
            Dim names() As String = {"SMTPHOST", "SMTPPORTNO", "SMTPSENDEREMAIL"}
            Dim old() As Object = names.Select(Function(n) key.GetValue(n)).ToArray
            Using smtp As New SmtpListener
                Try
                    key.SetValue("SMTPHOST", "127.0.0.1")
                    key.SetValue("SMTPPORTNO", CStr(smtp.Port))
                    key.SetValue("SMTPSENDEREMAIL", "dms@example.org")
                    w.Frm.miSendEmailReminderWF.PerformClick()
                Finally
                    For i As Integer = 0 To names.Length - 1
                        If old(i) Is Nothing Then key.DeleteValue(names(i), False) Else key.SetValue(names(i), old(i))
                    Next
                    key.Close()
                End Try
                Assert.Equal({DVCommon.ModMain.Message("EA13")}, Messages.ToArray)
                Dim mail As SmtpListener.Mail = Nothing
                Assert.True(smtp.Mails.TryDequeue(mail))
                Assert.Equal({"rita@example.org"}, mail.Recipients.ToArray)
                Assert.Contains("Subject: " & r.WFName & " - Review", mail.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ReportByWorkflowCountsTheUsersOpenSteps()
        Using w As New MainBWindow("WF report")
            Dim r As Run = StartRun(w)
            Dim strRow As String = Nothing
            Click(w.Frm.miWFUserWSPie, "XtraForm", Sub(f)
                                                       Dim dt As DataTable = CType(f.Controls.OfType(Of DevExpress.XtraGrid.GridControl).First.DataSource, DataTable)
                                                       strRow = String.Join(",", dt.Rows.Cast(Of DataRow).Where(Function(d) CStr(d("NAME")) = r.WFName).Select(Function(d) d("NAME") & "=" & d("TOTAL")))
                                                       f.Close()
                                                   End Sub)
            Assert.Equal(r.WFName & "=1", strRow)
        End Using
    End Sub

    <Fact>
    Public Sub ManageWorkflowsListsTheWorkflowsAndTheUsersHistory()
        Using w As New MainBWindow("WF manage")
            Dim r As Run = StartRun(w)
            Exec("INSERT INTO WFUSERACTIONS (PROCESSID, ACTIONBY, TRANSID, COMMENTS, ACTIONDATE) SELECT PROCESSID, 'UR0001', @T, 'managed look', CURRENT_TIMESTAMP FROM WFINSTANCEMASTER WHERE INSTANCEID = @I",
                 "T", "TR" & r.WFID, "I", r.Instance)
            Dim strWorkflow As String = Nothing, strHistory As String = Nothing
            Click(w.Frm.tbtnManageWF, "frmWorkflow", Sub(f)
                                                         Dim frm = CType(f, ZenriMex.frmWorkflow)
                                                         strWorkflow = String.Join(",", Grids(frm.CtlWFClient).Select(Function(g) TryCast(g.DataSource, DataTable)).Where(Function(t) t IsNot Nothing AndAlso t.Columns.Contains("WFNAME")).
                                                                                   SelectMany(Function(t) t.Rows.Cast(Of DataRow)).Where(Function(d) CStr(d("WFNAME")) = r.WFName).Select(Function(d) CStr(d("WFNAME"))))
                                                         ' one row per run the user started or acted in
                                                         Dim dt As DataTable = CType(frm.ctrShowHistory.Controls.OfType(Of DevExpress.XtraGrid.GridControl).First.DataSource, DataTable)
                                                         strHistory = String.Join(",", dt.Rows.Cast(Of DataRow).Where(Function(d) CStr(d("WORKFLOW") & "") = r.WFName).Select(Function(d) d("WORKFLOW") & "|" & d("STATUS") & "|" & d("ACTIONS")))
                                                         f.Close()
                                                     End Sub)
            Assert.Equal(r.WFName, strWorkflow)
            Assert.Equal(r.WFName & "|In progress|1", strHistory)
        End Using
    End Sub

    Private Shared Function Grids(ByVal ctl As Control) As IEnumerable(Of DevExpress.XtraGrid.GridControl)
        Dim lst As New List(Of DevExpress.XtraGrid.GridControl)
        For Each c As Control In ctl.Controls
            If TypeOf c Is DevExpress.XtraGrid.GridControl Then lst.Add(CType(c, DevExpress.XtraGrid.GridControl))
            lst.AddRange(Grids(c))
        Next
        Return lst
    End Function

    ''' <summary>The rows of the history control (or of the one in the window shown): workflow|step|action|by|comments, one line each.</summary>
    Private Shared Function HistoryRows(ByVal ctl As Control) As String
        If TypeOf ctl Is Form Then ctl = ctl.Controls.OfType(Of dvWFHistory.dvWFHistory).First
        Dim dt As DataTable = CType(ctl.Controls.OfType(Of DevExpress.XtraGrid.GridControl).First.DataSource, DataTable)
        Return String.Join(vbLf, dt.Rows.Cast(Of DataRow).Select(Function(d) d("WORKFLOW") & "|" & d("STEP") & "|" & d("ACTION") & "|" & d("ACTIONBY") & "|" & d("COMMENTS")))
    End Function
End Class
