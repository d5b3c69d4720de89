Imports DevExpress.XtraEditors

''' <summary>
''' A task's reminder: its title, when it is due and, for a task sent between users, who the
''' other party is. Open shows the task, Snooze reminds again in ten minutes, Dismiss ends the
''' reminder (the task keeps no reminder date).
''' </summary>
Public Class frmReminder
    Inherits XtraForm

    Friend WithEvents lblTitle As New LabelControl
    Friend WithEvents lblDue As New LabelControl
    Friend WithEvents lblMember As New LabelControl
    Friend WithEvents cmdOpen As New SimpleButton
    Friend WithEvents cmdSnooze As New SimpleButton
    Friend WithEvents cmdDismiss As New SimpleButton
    Private ReadOnly strTaskId As String

    ''' <summary>dtDue Date.MinValue: no due date; strMemberId/strMemberName: the other party of a sent task, else Nothing.</summary>
    Public Sub New(ByVal strTaskId As String, ByVal strTitle As String, ByVal dtDue As Date, ByVal strMemberId As String, ByVal strMemberName As String)
        Me.strTaskId = strTaskId
        Text = strDVTitleClient & " - Reminder"
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        TopMost = True
        ShowInTaskbar = True
        ClientSize = New Size(380, 130)
        lblTitle.Text = strTitle
        lblTitle.Appearance.Font = New Font(lblTitle.Appearance.Font, FontStyle.Bold)
        lblTitle.SetBounds(12, 12, 356, 18)
        lblDue.Text = If(dtDue = Date.MinValue, "No due date", "Due " & dtDue.ToString("g"))
        lblDue.SetBounds(12, 36, 356, 16)
        lblMember.Text = If(String.IsNullOrEmpty(strMemberName), "", "With " & strMemberName)
        lblMember.SetBounds(12, 56, 356, 16)
        cmdOpen.Text = "&Open"
        cmdOpen.SetBounds(116, 92, 80, 26)
        cmdSnooze.Text = "&Snooze"
        cmdSnooze.SetBounds(202, 92, 80, 26)
        cmdDismiss.Text = "&Dismiss"
        cmdDismiss.SetBounds(288, 92, 80, 26)
        Controls.AddRange(New Control() {lblTitle, lblDue, lblMember, cmdOpen, cmdSnooze, cmdDismiss})
    End Sub

    Private Sub frmReminder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Function TaskTable() As String
        Return If(CInt(DbScalar("SELECT COUNT(*) FROM TASK WHERE TASKID=@P0", strTaskId)) > 0, "TASK", "TASKROUTING")
    End Function

    ''' <summary>Sets the task's reminder (Nothing: none).</summary>
    Private Sub SetReminder(ByVal dtWhen As Date?)
        objDB.cmdExecuteNonQuery("UPDATE " & TaskTable() & " SET REMINDERDATE=@RDATE, REMINDERTIME=@RTIME WHERE TASKID=@TASKID", New ArrayList From {"RDATE", "RTIME", "TASKID"},
                                 New ArrayList From {If(dtWhen.HasValue, CObj(dtWhen.Value.Date), DBNull.Value), If(dtWhen.HasValue, CObj(dtWhen.Value.ToString("HH:mm")), DBNull.Value), strTaskId})
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpen.Click
        Try
            SetReminder(Nothing)
            objMain.strTaskId = strTaskId
            Close()
            Dim strStatus As String = CStr(DbScalar("SELECT STATUS FROM " & TaskTable() & " WHERE TASKID=@P0", strTaskId))
            Dim objTask As New clsTaskManipulation(If(TaskTable() = "TASK", "Personal", "Task In"))
            objTask.EditTask(strStatus)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub cmdSnooze_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSnooze.Click
        Try
            SetReminder(Now.AddMinutes(10))
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Close()
    End Sub

    Private Sub cmdDismiss_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDismiss.Click
        Try
            SetReminder(Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Close()
    End Sub
End Class
