Imports DevExpress.XtraEditors
Imports Microsoft.Win32.TaskScheduler

''' <summary>
''' The administrator's scheduled e-mail jobs (EMAILCONFIGURATION, as the server manager keeps
''' them): the list, and a job's name, recipients, subject, body and daily time, saved with
''' SAVE_EMAILCONFIGURATION and scheduled as the daily task "DVEmailJOb + name" that runs the job
''' runner; deleting a job removes its task too. Close ends with OK.
''' </summary>
Public Class FrmEmailConfiguration
    Inherits XtraForm

    Friend WithEvents gcJobs As New DevExpress.XtraGrid.GridControl
    Friend WithEvents gvJobs As New DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtJobName As New TextEdit
    Friend WithEvents txtTo As New TextEdit
    Friend WithEvents txtSubject As New TextEdit
    Friend WithEvents meBody As New MemoEdit
    Friend WithEvents txtRunAt As New TextEdit
    Friend WithEvents cmdNew As New SimpleButton
    Friend WithEvents cmdSave As New SimpleButton
    Friend WithEvents cmdDelete As New SimpleButton
    Friend WithEvents cmdClose As New SimpleButton
    Private intJobId As Integer
    Private strOldName As String = ""

    Public Sub New()
        Text = strDVTitleClient
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(760, 360)
        gcJobs.MainView = gvJobs
        gvJobs.GridControl = gcJobs
        gvJobs.OptionsBehavior.Editable = False
        gcJobs.SetBounds(12, 12, 320, 300)
        Dim y As Integer = 12
        For Each pair As Object() In New Object() {New Object() {"Job name:", txtJobName}, New Object() {"To:", txtTo}, New Object() {"Subject:", txtSubject}, New Object() {"Run at (HH:mm):", txtRunAt}}
            Controls.Add(New LabelControl With {.Text = CStr(pair(0)), .Location = New Point(344, y + 3)})
            CType(pair(1), Control).SetBounds(450, y, 298, 22)
            Controls.Add(CType(pair(1), Control))
            y += 30
        Next
        Controls.Add(New LabelControl With {.Text = "Body:", .Location = New Point(344, y + 3)})
        meBody.SetBounds(450, y, 298, 300 - y + 12)
        cmdNew.Text = "New"
        cmdNew.SetBounds(12, 324, 75, 24)
        cmdDelete.Text = "Delete"
        cmdDelete.SetBounds(93, 324, 75, 24)
        cmdSave.Text = "Save"
        cmdSave.SetBounds(592, 324, 75, 24)
        cmdClose.Text = "Close"
        cmdClose.SetBounds(673, 324, 75, 24)
        Controls.AddRange(New Control() {gcJobs, meBody, cmdNew, cmdDelete, cmdSave, cmdClose})
        CancelButton = cmdClose
    End Sub

    Private Sub FrmEmailConfiguration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        FillJobs()
        If gvJobs.RowCount = 0 Then cmdNew_Click(Nothing, Nothing)
    End Sub

    ''' <summary>The jobs (GET_EMAILCONFIGURATION mode 0): name, time, owner, last run.</summary>
    Private Sub FillJobs()
        Dim dt As DataTable = objDB.storeProcedureDataTable("GET_EMAILCONFIGURATION", New ArrayList From {"MODE", "JOBID"}, New ArrayList From {0, DBNull.Value}, Nothing)
        gcJobs.DataSource = dt
        For Each strCol As String In New String() {"TOEMAIL", "SUBJECT", "EMAILBODY", "ISENABLE"}
            If gvJobs.Columns(strCol) IsNot Nothing Then gvJobs.Columns(strCol).Visible = False
        Next
        If gvJobs.Columns("JOBID") IsNot Nothing Then gvJobs.Columns("JOBID").Visible = False
        cmdDelete.Enabled = dt.Rows.Count > 0
    End Sub

    Private Sub gvJobs_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvJobs.FocusedRowChanged
        Dim dr As DataRow = gvJobs.GetFocusedDataRow()
        If dr Is Nothing Then Exit Sub
        intJobId = CInt(dr("JOBID"))
        strOldName = CStr(dr("JOBNAME") & "")
        txtJobName.Text = strOldName
        txtTo.Text = CStr(dr("TOEMAIL") & "")
        txtSubject.Text = CStr(dr("SUBJECT") & "")
        meBody.Text = CStr(dr("EMAILBODY") & "")
        txtRunAt.Text = CStr(dr("RUNAT") & "")
    End Sub

    Private Sub cmdNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNew.Click
        intJobId = 0
        strOldName = ""
        txtJobName.Text = ""
        txtTo.Text = ""
        txtSubject.Text = ""
        meBody.Text = ""
        txtRunAt.Text = "08:00"
        txtJobName.Focus()
    End Sub

    ''' <summary>Saves the job (a name, a recipient and a time HH:mm are needed) and (re)schedules its daily task.</summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        Try
            Dim runAt As Date
            If txtJobName.Text.Trim = "" OrElse txtTo.Text.Trim = "" OrElse Not Date.TryParseExact(txtRunAt.Text.Trim, "HH:mm", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, runAt) Then
                txtJobName.Focus()
                Exit Sub
            End If
            objDB.storeProcedureNonQuery("SAVE_EMAILCONFIGURATION", New ArrayList From {"JOBID", "JOBNAME", "TOEMAIL", "SUBJECT", "EMAILBODY", "USERID"},
                                         New ArrayList From {intJobId, txtJobName.Text.Trim, txtTo.Text.Trim, txtSubject.Text.Trim, meBody.Text, strUserId})
            objDB.cmdExecuteNonQuery("UPDATE EMAILCONFIGURATION SET RUNAT=@RUNAT WHERE JOBNAME=@NAME", New ArrayList From {"RUNAT", "NAME"}, New ArrayList From {txtRunAt.Text.Trim, txtJobName.Text.Trim})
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
                WriteLog(ex.ToString)
            End Try
            FillJobs()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        Try
            If intJobId = 0 Then Exit Sub
            If XtraMessageBox.Show(Message("A14"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
            objDB.storeProcedureNonQuery("DELETE_EMAILCONFIGURATION", New ArrayList From {"JOBID"}, New ArrayList From {intJobId})
            Try
                Using ts As New TaskService
                    If ts.GetTask(My.Resources.DVEmailJOb & strOldName) IsNot Nothing Then ts.RootFolder.DeleteTask(My.Resources.DVEmailJOb & strOldName, True)
                End Using
            Catch ex As Exception
                WriteLog(ex.ToString)
            End Try
            FillJobs()
            If gvJobs.RowCount = 0 Then cmdNew_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        DialogResult = DialogResult.OK
    End Sub
End Class
