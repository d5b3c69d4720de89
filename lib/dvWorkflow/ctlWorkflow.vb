Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The workflow definitions (WFMASTER): name, description, how many steps each has and, in the
''' client, whether UserID is one of its managers (shown with the check editor chk); below, the steps
''' (WFSTEPS) of the focused workflow with their participants, due days and ways out
''' (WFSTEPTRANSITIONS). FillWorkFlow reads them; without a ConnectionString the program's own
''' connection is used.
''' </summary>
Public Class ctlWorkflow
    Inherits XtraUserControl

    Private ReadOnly gdWorkflow As GridControl
    Private WithEvents gvWorkflow As GridView
    Private ReadOnly gdSteps As GridControl
    Private ReadOnly gvSteps As GridView

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt = UseAt.Server
    Public Property UserID As String
    ''' <summary>The folder of the workflow pages the client shows (WFHtmlFileLocation).</summary>
    Public Property HtmlFileLocation As String
    ''' <summary>The check editor of the manager column.</summary>
    Public Property chk As RepositoryItemCheckEdit

    Public Sub New()
        gdWorkflow = New GridControl With {.Dock = DockStyle.Fill}
        gvWorkflow = New GridView(gdWorkflow)
        gdWorkflow.MainView = gvWorkflow
        gdSteps = New GridControl With {.Dock = DockStyle.Bottom, .Height = 150}
        gvSteps = New GridView(gdSteps)
        gdSteps.MainView = gvSteps
        For Each gv As GridView In {gvWorkflow, gvSteps}
            gv.OptionsView.ShowGroupPanel = False
            gv.OptionsBehavior.Editable = False
        Next
        Controls.Add(gdWorkflow)
        Controls.Add(gdSteps)
        Size = New Size(560, 380)
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
    End Function

    ''' <summary>Reads the workflows and shows the steps of the first.</summary>
    Public Sub FillWorkFlow()
        Try
            Dim dt As DataTable
            Using db As ParamDatabase = OpenDB()
                dt = db.Table("SELECT W.WFID, W.WFNAME, W.WFDESC, W.MANAGERS, (SELECT COUNT(*) FROM WFSTEPS S WHERE S.WFID = W.WFID) AS STEPS FROM WFMASTER W ORDER BY W.WFNAME")
            End Using
            dt.Columns.Add("MANAGER", GetType(Boolean))
            Dim strUser As String = If(UserID, "").Trim
            For Each dr As DataRow In dt.Rows
                dr("MANAGER") = strUser <> "" AndAlso Array.IndexOf(dr("MANAGERS").ToString.Split(","c).Select(Function(s) s.Trim).ToArray, strUser) >= 0
            Next
            gdWorkflow.DataSource = dt
            gvWorkflow.PopulateColumns()
            gvWorkflow.Columns("WFID").Visible = False
            gvWorkflow.Columns("MANAGERS").Visible = False
            gvWorkflow.Columns("MANAGER").Visible = (ControlUseAt = UseAt.Melranex)
            If chk IsNot Nothing Then gvWorkflow.Columns("MANAGER").ColumnEdit = chk
            FillSteps()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gvWorkflow_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvWorkflow.FocusedRowChanged
        Try
            FillSteps()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub FillSteps()
        Dim dr As DataRow = gvWorkflow.GetFocusedDataRow()
        If dr Is Nothing Then
            gdSteps.DataSource = Nothing
            Exit Sub
        End If
        Using db As ParamDatabase = OpenDB()
            Dim dt As DataTable = db.Table("SELECT S.STEPID, S.STEPNAME, S.STEPINSTRUCTIONS, S.PARTICIPANTS, S.DUEDAYS FROM WFSTEPS S WHERE S.WFID = @WFID ORDER BY S.STEPID", "@WFID", dr("WFID"))
            dt.Columns.Add("ACTIONS", GetType(String))
            For Each drStep As DataRow In dt.Rows
                Dim trans As DataTable = db.Table("SELECT ACTIONNAME FROM WFSTEPTRANSITIONS WHERE STEPID = @STEPID ORDER BY ORDERNO", "@STEPID", drStep("STEPID"))
                drStep("ACTIONS") = String.Join(", ", trans.Rows.Cast(Of DataRow).Select(Function(t) t("ACTIONNAME").ToString))
            Next
            gdSteps.DataSource = dt
        End Using
        gvSteps.PopulateColumns()
        gvSteps.Columns("STEPID").Visible = False
    End Sub

    ''' <summary>The workflows shown (read by the tests).</summary>
    Friend ReadOnly Property Workflows As DataTable
        Get
            Return TryCast(gdWorkflow.DataSource, DataTable)
        End Get
    End Property

    Friend ReadOnly Property Steps As DataTable
        Get
            Return TryCast(gdSteps.DataSource, DataTable)
        End Get
    End Property

End Class
