Imports System.Windows.Forms
Imports Xunit

' frmRequestCheckIn (Request Check-In on a document another user has out): a task to that user to
' check the document in, with the document attached.
Public Class FormsNZ_A_RequestCheckIn
    <Fact>
    Public Sub RequestIsATaskToTheUserWhoHasTheDocumentOut()
        StartClient()
        Exec("DELETE FROM USERMASTER WHERE USERID = 'UR0098'")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, DELFLAG, ACTIVE) VALUES ('UR0098', 'editor98', 'Editor', '1', '1')")
        Dim strFolder As String = NewCabinet(Unique("Contracts"))
        Dim strFile As String = "FL" & New Random().Next(10000000, 99999999).ToString
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTBY) VALUES (@ID, 'lease.docx', @FD, 'UR0001', 1, 'N', 'UR0098')", "ID", strFile, "FD", strFolder)
        Dim strTitle As String = Unique("Please check in the lease")
        Dim strOutBy As String = ZenriMex.MainModule.objDB.storeProcedureDataTable("checked_out_by", New ArrayList From {"FILEID"}, New ArrayList From {strFile}).Rows(0)("CHECKEDOUTBY").ToString
        Using frm As New ZenriMex.frmRequestCheckIn("lease.docx>" & strFile, strOutBy)
            frm.Show()
            Assert.Contains("editor98", frm.lblHeader.Text)
            frm.txtTaskTitle.Text = strTitle
            frm.cmdRequestCheckIn.PerformClick()
        End Using
        Dim strTask As String = Scalar("SELECT TASKID FROM TASKROUTING WHERE TASKTITLE = @T AND USERID = 'UR0098' AND OWNERID = 'UR0001'", "T", strTitle)
        Assert.NotEqual("", strTask)
        Assert.Equal(strFile, Scalar("SELECT TRIM(FILEID) FROM TASKDOCUMENTS WHERE TASKID = @ID", "ID", strTask))
    End Sub
End Class
