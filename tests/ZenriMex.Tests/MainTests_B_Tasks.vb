Imports System.Windows.Forms
Imports Xunit

' The main window's tasks: New Task of the task view's tool bar sends the task the
' dialog gives to its member; Task Out of a document of the grid sends a task with the
' document attached.
Public Class MainTests_B_Tasks
    Private Shared Sub Member()
        If Scalar("SELECT COUNT(*) FROM USERMASTER WHERE USERID = 'UR0087'") = "0" Then
            Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0087', 'carol87', 'carol87', '1', '1')")
        End If
    End Sub

    ''' <summary>The task dialog's part: title, due date, the member carol87, Save.</summary>
    Private Shared Sub FillTask(ByVal strTitle As String)
        OnDialog("frmNewTask") = Sub(f)
                                     Dim frm As ZenriMex.frmNewTask = CType(f, ZenriMex.frmNewTask)
                                     frm.txtTaskTitle.Text = strTitle
                                     frm.dtpDueDate.EditValue = Today.AddDays(3)
                                     frm.rbtnUsers.SelectedIndex = 0 ' all users
                                     frm.lbUsers.SelectedIndex = frm.lbUsers.Items.IndexOf("carol87")
                                     frm.cmdAddMember.PerformClick()
                                     frm.BeginInvoke(New Action(Sub()
                                                                    frm.cmdSave.PerformClick()
                                                                    If frm.Visible Then frm.Close()
                                                                End Sub))
                                 End Sub
    End Sub

    <Fact>
    Public Sub NewTaskOfTheTaskViewIsSentToItsMember()
        Using w As New MainBWindow("Tasks")
            Member()
            w.Frm.tbtnTask.PerformClick()
            Dim strTitle As String = Unique("Check the lease")
            FillTask(strTitle)
            w.ClickBar(w.Frm.tbtnNewTask)
            Assert.Equal("UR0001 UR0087 C", Scalar("SELECT TRIM(OWNERID) || ' ' || TRIM(USERID) || ' ' || STATUS FROM TASKROUTING WHERE TASKTITLE = @T", "T", strTitle))
        End Using
    End Sub

    <Fact>
    Public Sub TaskOutOfADocumentSendsItAttached()
        Using w As New MainBWindow("Task out")
            Member()
            Dim strId As String = w.AddDocument(Unique("Lease") & ".pdf", IO.File.ReadAllBytes(NewPdf("lease")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            Dim strTitle As String = Unique("Sign the lease")
            FillTask(strTitle)
            ' carol87 may not read the document: the warning is answered Yes (the task goes)
            OnDialog("frmTaskMsg") = Sub(f) CType(f, ZenriMex.frmTaskMsg).btnYes.PerformClick()
            w.Frm.mnuTaskOutFile.PerformClick()
            Dim strTask As String = Scalar("SELECT TASKID FROM TASKROUTING WHERE TASKTITLE = @T AND USERID = 'UR0087'", "T", strTitle).Trim
            Assert.NotEqual("", strTask)
            Assert.Equal(strId, Scalar("SELECT LIST(TRIM(FILEID)) FROM TASKDOCUMENTS WHERE TASKID = @T", "T", strTask))
        End Using
    End Sub
End Class
