Imports System.Windows.Forms
Imports Xunit

' The main window's workflow menu (J-018m-55): on a document of a profile a workflow is available
' for, the menu offers that workflow; chosen, it starts a run on the document at its first step.
Public Class MainTests_B_Workflow
    <Fact>
    Public Sub WorkflowOfTheMenuStartsOnTheSelectedDocument()
        Using w As New MainBWindow("Workflow")
            Dim intWF As Integer = 70000 + New Random().Next(29999)
            Dim strProfile As String = "PF" & intWF.ToString.Substring(1)
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@P, @N)", "P", strProfile, "N", Unique("Approval profile"))
            Exec("INSERT INTO WFMASTER (WFID, WFNAME, AVAILABLEPROFILES) VALUES (@W, @N, @P)", "W", intWF, "N", Unique("Approval"), "P", strProfile)
            Exec("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES (@S, @W, 'Review', 'UR0001', 2)", "S", "ST" & intWF, "W", intWF)
            Dim strId As String = w.AddDocument(Unique("Purchase") & ".pdf", IO.File.ReadAllBytes(NewPdf("purchase")))
            Exec("UPDATE CONTAINER SET PROFID = @P WHERE FILEID = @F", "P", strProfile, "F", strId)
            w.ShowCabinet(1)
            w.SelectDocument(strId)

            ' the menu opens (its Popup builds it), the workflow's item is clicked
            GetType(ZenriMex.frmMain).GetMethod("popWorkflow_Popup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(w.Frm, New Object() {w.Frm.popWorkflow, EventArgs.Empty})
            Dim item As DevExpress.XtraBars.BarItem = w.Frm.popWorkflow.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Select(Function(l) l.Item).FirstOrDefault(Function(i) CStr(i.Tag & "") = CStr(intWF))
            Assert.NotNull(item)
            item.PerformClick()

            Dim strInstance As String = Scalar("SELECT WFINSTANCEID FROM CONTAINER WHERE FILEID = @F", "F", strId)
            Assert.NotEqual("", strInstance)
            Assert.Equal(intWF & " ST" & intWF & " " & strId & " UR0001", Scalar("SELECT WFID || ' ' || TRIM(CURRENTSTEP) || ' ' || TRIM(DOCIDS) || ' ' || TRIM(INITIATEDBY) FROM WFINSTANCEMASTER WHERE INSTANCEID = @I", "I", CInt(strInstance)))
        End Using
    End Sub
End Class
