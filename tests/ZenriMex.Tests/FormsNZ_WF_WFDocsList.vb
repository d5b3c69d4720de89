Imports System.Windows.Forms
Imports Xunit

' frmWFDocsList (J-018-N58) as the main window opens it: a workflow started on a document from the
' grid's workflow menu, its step done with a reference document attached, then Documents List of the
' same menu lists the run's document, the reference document and the step's action in the history.
Public Class FormsNZ_WF_WFDocsList
    <Fact>
    Public Sub StartedRunListsItsDocument()
        Using w As New MainBWindow("WF docs list")
            Dim intWF As Integer = 70000 + New Random().Next(29999)
            Dim strProfile As String = "PF" & intWF.ToString.Substring(1)
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@P, @N)", "P", strProfile, "N", Unique("Contract profile"))
            Exec("INSERT INTO WFMASTER (WFID, WFNAME, AVAILABLEPROFILES) VALUES (@W, @N, @P)", "W", intWF, "N", Unique("Contract review"), "P", strProfile)
            Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES (@S, @W, 'Review', 'UR0001', 2)", "S", "ST" & intWF, "W", intWF)
            Dim strId As String = w.AddDocument(Unique("Contract") & ".pdf", IO.File.ReadAllBytes(NewPdf("contract")))
            Exec("UPDATE CONTAINER SET PROFID = @P WHERE FILEID = @F", "P", strProfile, "F", strId)
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            OpenWorkflowMenu(w)
            w.Frm.popWorkflow.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Select(Function(l) l.Item).First(Function(i) CStr(i.Tag & "") = CStr(intWF)).PerformClick()
            Dim strRun As String = Scalar("SELECT WFINSTANCEID FROM CONTAINER WHERE FILEID = @F", "F", strId)
            Assert.NotEqual("", strRun)
            Dim strRef As String = w.AddDocument(Unique("Offer") & ".pdf", IO.File.ReadAllBytes(NewPdf("offer")))
            Exec("INSERT INTO WFUSERACTIONS (PROCESSID, ACTIONBY, COMMENTS, ATTACHDOCSID, ATTACHDOCSNAME, ACTIONDATE) SELECT PROCESSID, 'UR0001', 'offer checked', @D, 'offer.pdf', CURRENT_TIMESTAMP FROM WFINSTANCEMASTER WHERE INSTANCEID = @I",
                 "D", strRef, "I", CInt(strRun))

            ' the grid was read again after the start: the document chosen anew, the menu opened again
            MainBWindow.WaitFor(Function() w.Frm.gvActiveView IsNot Nothing AndAlso w.Frm.gvActiveView.RowCount >= 1)
            w.SelectDocument(strId)
            OpenWorkflowMenu(w)
            Dim strDocs As String = Nothing, strRefs As String = Nothing, strHistory As String = Nothing
            OnDialog("frmWFDocsList") = Later(Sub(f)
                                                  Dim frm = CType(f, ZenriMex.frmWFDocsList)
                                                  strDocs = frm.dvAttachDocs.GetItemList()
                                                  strRefs = frm.dvAttachRefDoc.GetItemList()
                                                  If frm.gvUserActions.RowCount > 0 Then strHistory = frm.gvUserActions.GetRowCellValue(0, "STEPNAME") & "|" & frm.gvUserActions.GetRowCellValue(0, "ACTIONBY") & "|" & frm.gvUserActions.GetRowCellValue(0, "COMMENTS")
                                                  f.Close()
                                              End Sub)
            ' should the list never show as expected, it is closed so that the run goes on
            Using guard As New Timer With {.Interval = 30000}
                AddHandler guard.Tick, Sub()
                                           guard.Stop()
                                           For Each f As Form In Application.OpenForms.OfType(Of ZenriMex.frmWFDocsList).ToList
                                               f.Close()
                                           Next
                                       End Sub
                guard.Start()
                w.Frm.popWFDocListGrid.PerformClick()
            End Using
            Assert.Equal(strId, strDocs)
            Assert.Equal(strRef, strRefs)
            Assert.Equal("Review|admin|offer checked", strHistory)
        End Using
    End Sub

    ''' <summary>The grid's workflow menu opened (its Popup builds it).</summary>
    Private Shared Sub OpenWorkflowMenu(ByVal w As MainBWindow)
        GetType(ZenriMex.frmMain).GetMethod("popWorkflow_Popup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(w.Frm, New Object() {w.Frm.popWorkflow, EventArgs.Empty})
    End Sub
End Class
