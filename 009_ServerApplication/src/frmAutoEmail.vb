Imports Microsoft.Win32.TaskScheduler

''' <summary>
''' Adds (ADD) or edits a scheduled e-mail job: its name, recipients, subject and body
''' (EMAILCONFIGURATION), and the daily task "DVEmailJOb + name" that sends it at the time set.
''' </summary>
Public Class frmAutoEmail
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly intJobId As Integer
    Private strOldName As String = ""
    Friend WithEvents txtJobName As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTo As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSubject As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents meBody As New DevExpress.XtraEditors.MemoEdit
    Friend WithEvents tmRunAt As New DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSave As New DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As New DevExpress.XtraEditors.SimpleButton

    Public Sub New(ByVal mode As EmailFileOpenMode, ByVal jobId As Integer)
        intJobId = If(mode = EmailFileOpenMode.EDIT, jobId, 0)
        Dim y As Integer = 12
        For Each pair As Object() In New Object() {New Object() {"Job name:", txtJobName}, New Object() {"To:", txtTo}, New Object() {"Subject:", txtSubject}, New Object() {"Run at (HH:mm):", tmRunAt}}
            Controls.Add(New Label With {.Text = CStr(pair(0)), .Location = New Point(12, y + 2), .Size = New Size(100, 20)})
            Dim box As Control = CType(pair(1), Control)
            box.Location = New Point(115, y) : box.Size = New Size(300, 22)
            Controls.Add(box)
            y += 30
        Next
        Controls.Add(New Label With {.Text = "Body:", .Location = New Point(12, y + 2), .Size = New Size(100, 20)})
        meBody.Location = New Point(115, y) : meBody.Size = New Size(300, 100)
        tmRunAt.Text = "08:00"
        btnSave.Text = "Save" : btnSave.Location = New Point(259, y + 110) : btnSave.Size = New Size(75, 26)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(340, y + 110) : btnCancel.Size = New Size(75, 26) : btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {meBody, btnSave, btnCancel})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(430, y + 148)
        Text = strDVTitleServer
        If intJobId <> 0 Then
            Dim dt As DataTable = objDB.storeProcedureDataTable("GET_EMAILCONFIGURATION", New ArrayList From {"MODE", "JOBID"}, New ArrayList From {1, intJobId})
            If dt.Rows.Count > 0 Then
                strOldName = CStr(dt.Rows(0)("JOBNAME"))
                txtJobName.Text = strOldName
                txtTo.Text = If(IsDBNull(dt.Rows(0)("TOEMAIL")), "", CStr(dt.Rows(0)("TOEMAIL")))
                txtSubject.Text = If(IsDBNull(dt.Rows(0)("SUBJECT")), "", CStr(dt.Rows(0)("SUBJECT")))
                meBody.Text = If(IsDBNull(dt.Rows(0)("EMAILBODY")), "", CStr(dt.Rows(0)("EMAILBODY")))
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Dim runAt As Date
            If txtJobName.Text.Trim = "" OrElse txtTo.Text.Trim = "" OrElse Not Date.TryParseExact(tmRunAt.Text.Trim, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, runAt) Then
                txtJobName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("SAVE_EMAILCONFIGURATION",
                New ArrayList From {"JOBID", "JOBNAME", "TOEMAIL", "SUBJECT", "EMAILBODY", "USERID"},
                New ArrayList From {intJobId, txtJobName.Text.Trim, txtTo.Text.Trim, txtSubject.Text.Trim, meBody.Text, strUserId})
            Try
                Using ts As New TaskService
                    If strOldName <> "" AndAlso strOldName <> txtJobName.Text.Trim Then ts.RootFolder.DeleteTask(My.Resources.DVEmailJOb & strOldName, False)
                    Dim td As TaskDefinition = ts.NewTask()
                    td.Triggers.Add(New DailyTrigger With {.StartBoundary = Today.Add(runAt.TimeOfDay)})
                    td.Actions.Add(New ExecAction(IO.Path.Combine(Application.StartupPath, "dvJbs.exe"), "/EMAIL """ & txtJobName.Text.Trim & """", Application.StartupPath))
                    ts.RootFolder.RegisterTaskDefinition(My.Resources.DVEmailJOb & txtJobName.Text.Trim, td)
                End Using
            Catch ex As Exception
                ' The job is saved; without a task scheduler on this machine it has no schedule yet.
                WriteLogServer(ex.ToString)
            End Try
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
