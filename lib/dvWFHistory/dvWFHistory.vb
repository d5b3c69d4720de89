Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The workflow history: what was done in workflow runs (WFUSERACTIONS of the passes in
''' WFINSTANCEDDETAILS of the runs in WFINSTANCEMASTER, names kept in WFINSTANCEMASTER_LOG). With
''' HistoryFor.Users and no FileID it lists the runs UserID took part in or started; with a FileID
''' it lists the runs of workflows on that document. LogViewMode picks one row per action or one
''' row per run. The list is filled when the control is shown and again when FileID or UserID change.
''' </summary>
Public Class dvWFHistory
    Inherits XtraUserControl

    ''' <summary>Whose history is shown: a user's, or a workflow's on a document.</summary>
    Public Enum HistoryFor
        Users = 0
        Workflow = 1
    End Enum

    ''' <summary>The window hosting the control: the client's workflow window or its status panel.</summary>
    Public Enum UseAt
        Melranex = 0
        Status = 1
    End Enum

    Private ReadOnly gdHistory As GridControl
    Private ReadOnly gvHistory As GridView
    Private _FileID As String = ""
    Private _UserID As String = ""
    Private _LogViewMode As ViewMode = ViewMode.User

    Public Property ConnectionString As String
    Public Property ControlHistoryFor As HistoryFor = HistoryFor.Users
    Public Property ControlUseAt As UseAt = UseAt.Melranex

    Public Property FileID As String
        Get
            Return _FileID
        End Get
        Set(ByVal value As String)
            _FileID = If(value, "")
            If Created Then FillHistory()
        End Set
    End Property

    Public Property UserID As String
        Get
            Return _UserID
        End Get
        Set(ByVal value As String)
            _UserID = If(value, "")
            If Created Then FillHistory()
        End Set
    End Property

    Public Property LogViewMode As ViewMode
        Get
            Return _LogViewMode
        End Get
        Set(ByVal value As ViewMode)
            _LogViewMode = value
            If Created Then FillHistory()
        End Set
    End Property

    Public Sub New()
        gdHistory = New GridControl With {.Dock = DockStyle.Fill}
        gvHistory = New GridView(gdHistory)
        gdHistory.MainView = gvHistory
        gvHistory.OptionsView.ShowGroupPanel = False
        gvHistory.OptionsBehavior.Editable = False
        Controls.Add(gdHistory)
        Size = New Size(560, 260)
    End Sub

    Private Sub dvWFHistory_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then FillHistory()
    End Sub

    ''' <summary>The rows shown now (for the host and its list export).</summary>
    Friend ReadOnly Property History As DataTable
        Get
            Return TryCast(gdHistory.DataSource, DataTable)
        End Get
    End Property

    Private Sub FillHistory()
        Try
            If String.IsNullOrEmpty(ConnectionString) AndAlso String.IsNullOrEmpty(DVCommon.ModMain.connectionString) Then Exit Sub
            If _FileID = "" AndAlso (ControlHistoryFor = HistoryFor.Workflow OrElse _UserID = "") Then
                gdHistory.DataSource = Nothing
                Exit Sub
            End If
            Dim strWhere As String
            Dim key As String
            If _FileID <> "" Then
                ' DOCIDS is a comma-separated list of file ids.
                strWhere = "(',' || I.DOCIDS || ',') LIKE @KEY"
                key = "%," & _FileID.Trim & ",%"
            Else
                strWhere = "(A.ACTIONBY = @KEY OR I.INITIATEDBY = @KEY)"
                key = _UserID.Trim
            End If
            Dim strSql As String
            If _LogViewMode = ViewMode.Summary_User Then
                strSql = "SELECT I.INSTANCEID, COALESCE(L.WFNAME, W.WFNAME) AS WORKFLOW, L.DOCNAMES AS DOCUMENTS, I.INITIATEDATE, " &
                         "COALESCE(L.INITIATEDBY, I.INITIATEDBY) AS INITIATEDBY, " &
                         "CASE WHEN I.CANCELLED = 1 THEN 'Cancelled' WHEN I.COMPLETED = 1 THEN 'Completed' ELSE 'In progress' END AS STATUS, " &
                         "COUNT(A.USERACTIONID) AS ACTIONS " &
                         "FROM WFINSTANCEMASTER I LEFT JOIN WFINSTANCEMASTER_LOG L ON L.INSTANCEID = I.INSTANCEID " &
                         "LEFT JOIN WFMASTER W ON W.WFID = I.WFID " &
                         "LEFT JOIN WFINSTANCEDDETAILS D ON D.INSTANCEID = I.INSTANCEID " &
                         "LEFT JOIN WFUSERACTIONS A ON A.PROCESSID = D.PROCESSID " &
                         "WHERE " & strWhere & " " &
                         "GROUP BY I.INSTANCEID, L.WFNAME, W.WFNAME, L.DOCNAMES, I.INITIATEDATE, L.INITIATEDBY, I.INITIATEDBY, I.CANCELLED, I.COMPLETED " &
                         "ORDER BY I.INITIATEDATE DESC"
            Else
                strSql = "SELECT I.INSTANCEID, COALESCE(L.WFNAME, W.WFNAME) AS WORKFLOW, S.STEPNAME AS STEP, T.ACTIONNAME AS ACTION, " &
                         "COALESCE(U.FULLNAME, A.ACTIONBY) AS ACTIONBY, A.ACTIONDATE, A.COMMENTS, A.ATTACHDOCSNAME AS ATTACHMENTS " &
                         "FROM WFUSERACTIONS A INNER JOIN WFINSTANCEDDETAILS D ON D.PROCESSID = A.PROCESSID " &
                         "INNER JOIN WFINSTANCEMASTER I ON I.INSTANCEID = D.INSTANCEID " &
                         "LEFT JOIN WFINSTANCEMASTER_LOG L ON L.INSTANCEID = I.INSTANCEID " &
                         "LEFT JOIN WFMASTER W ON W.WFID = I.WFID " &
                         "LEFT JOIN WFSTEPS S ON S.STEPID = D.STEPID " &
                         "LEFT JOIN WFSTEPTRANSITIONS T ON T.TRANSID = A.TRANSID " &
                         "LEFT JOIN USERMASTER U ON U.USERID = A.ACTIONBY " &
                         "WHERE " & strWhere & " ORDER BY A.ACTIONDATE DESC"
            End If
            Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
                gdHistory.DataSource = db.Table(strSql, "@KEY", key)
            End Using
            gvHistory.PopulateColumns()
            If gvHistory.Columns("INSTANCEID") IsNot Nothing Then gvHistory.Columns("INSTANCEID").Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
