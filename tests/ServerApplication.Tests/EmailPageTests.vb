Imports Server_Application

' The e-mail pages: capture jobs, scheduled mails and the sent-mail log, through frmServer's handlers.
Public Class EmailPageTests
    Implements IDisposable

    Private ReadOnly frm As frmServer

    Public Sub New()
        Connect()
        Exec("DELETE FROM EMAILCAPTURE")
        Exec("DELETE FROM SENTEMAILLOGTABLE")
        Exec("DELETE FROM EMAILCONFIGURATION")
        Environment.SetEnvironmentVariable("TASKSCHEDULER_FOLDER", IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.Tasks"))
        frm = New frmServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub CaptureJobIsAddedCopiedAndDeleted()
        Using dlg As New frmEmailCapture(DVCommon.FileOpenMode.ADD, 0)
            dlg.txtName.Text = "Invoices inbox"
            dlg.txtMailServer.Text = "mail.example.com"
            Invoke(dlg, "btnSave_Click", Nothing, EventArgs.Empty)
        End Using
        Invoke(frm, "getEmailCapture")
        Assert.Equal(1, frm.gvEmailCapture.RowCount)
        Answering(Sub() Invoke(frm, "btnCopyJob_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("Copy of Invoices inbox", Scalar("SELECT NAME FROM EMAILCAPTURE WHERE ISENABLE = 0"))
        frm.gvEmailCapture.FocusedRowHandle = 0
        Answering(Sub() Invoke(frm, "btnEmailDelete_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM EMAILCAPTURE"))
    End Sub

    <Fact>
    Public Sub ScheduledMailRunsDailyAndIsDeletedWithItsTask()
        Using dlg As New frmAutoEmail(DVCommon.EmailFileOpenMode.ADD, 0)
            dlg.txtJobName.Text = "Weekly summary"
            dlg.txtTo.Text = "boss@example.com"
            dlg.tmRunAt.Text = "15:07"
            Invoke(dlg, "btnSave_Click", Nothing, EventArgs.Empty)
        End Using
        Invoke(frm, "getAutoEmailSetup")
        Assert.Equal("03:07 PM every day", frm.gvAutoEmailConfig.GetRowCellValue(0, "RUNAT"))
        frm.gvAutoEmailConfig.FocusedRowHandle = 0
        Answering(Sub() Invoke(frm, "btnDeleteRule_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM EMAILCONFIGURATION"))
        Assert.Null(New Microsoft.Win32.TaskScheduler.TaskService().GetTask("ZenriMex Email Job - Weekly summary"))
    End Sub

    <Fact>
    Public Sub LogIsPurgedBeforeTheDate()
        Exec("INSERT INTO SENTEMAILLOGTABLE (JOBNAME, SENTDATE, SUBJECT, TOEMAIL, STATUS) VALUES ('Daily', '2020-01-05 10:00', 'Old', 'a@example.com', 1)")
        Exec("INSERT INTO SENTEMAILLOGTABLE (JOBNAME, SENTDATE, SUBJECT, TOEMAIL, STATUS) VALUES ('Daily', CURRENT_TIMESTAMP, 'New', 'a@example.com', 0)")
        Invoke(frm, "getEmailLog")
        Assert.Equal(2, frm.gvEmailLog.RowCount)
        frm.dtPurgeEmail.DateTime = New Date(2021, 1, 1)
        Answering(Sub() Invoke(frm, "btnPurgeEmail_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal(1, frm.gvEmailLog.RowCount)
        Assert.Equal("New", Scalar("SELECT SUBJECT FROM SENTEMAILLOGTABLE"))
    End Sub
End Class
