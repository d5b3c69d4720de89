Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' The history of workflows: of one run (what was done at each step, by whom, when, with what
''' comments and documents), or, without a run, the workflow history control's list for a document
''' (strFileID) or a user (strUserID). Written from its caller (frmWFProcessEx "history":
''' New(Nothing, Nothing, instance id)).
''' </summary>
Public Class frmWorkflowHistory
    Inherits XtraForm

    Private ReadOnly objInstanceID As Object
    Private ReadOnly gdHistory As New DevExpress.XtraGrid.GridControl
    Private ReadOnly gvHistory As New DevExpress.XtraGrid.Views.Grid.GridView
    Private ReadOnly ctlHistory As dvWFHistory.dvWFHistory

    Public Sub New(ByVal strFileID As String, ByVal strUserID As String, ByVal InstanceID As Object)
        objInstanceID = InstanceID
        Text = strDVTitleClient & " - Workflow History"
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        MinimizeBox = False
        ClientSize = New Size(760, 360)
        If InstanceID Is Nothing OrElse IsDBNull(InstanceID) Then
            ctlHistory = New dvWFHistory.dvWFHistory With {.Dock = DockStyle.Fill, .ConnectionString = connectionString}
            If Not String.IsNullOrEmpty(strFileID) Then
                ctlHistory.ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Workflow
                ctlHistory.FileID = strFileID
            Else
                ctlHistory.UserID = If(strUserID, strUserId)
            End If
            Controls.Add(ctlHistory)
        Else
            gdHistory.MainView = gvHistory
            gvHistory.GridControl = gdHistory
            gdHistory.ViewCollection.Add(gvHistory)
            gdHistory.Dock = DockStyle.Fill
            gvHistory.OptionsBehavior.Editable = False
            gvHistory.OptionsView.ShowGroupPanel = False
            Controls.Add(gdHistory)
            AddHandler Load, AddressOf frmWorkflowHistory_Load
        End If
    End Sub

    Friend ReadOnly Property History As DataTable
        Get
            Return TryCast(gdHistory.DataSource, DataTable)
        End Get
    End Property

    Private Sub frmWorkflowHistory_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT S.STEPNAME AS STEP, D.ASSIGNEDDATE, T.ACTIONNAME AS ACTION, COALESCE(U.FULLNAME, A.ACTIONBY) AS ACTIONBY, " &
                "A.ACTIONDATE, A.COMMENTS, A.ATTACHDOCSNAME AS ATTACHMENTS FROM WFINSTANCEDDETAILS D " &
                "LEFT JOIN WFUSERACTIONS A ON A.PROCESSID = D.PROCESSID LEFT JOIN WFSTEPS S ON S.STEPID = D.STEPID " &
                "LEFT JOIN WFSTEPTRANSITIONS T ON T.TRANSID = A.TRANSID LEFT JOIN USERMASTER U ON U.USERID = A.ACTIONBY " &
                "WHERE D.INSTANCEID = @ID ORDER BY D.PROCESSID, A.ACTIONDATE",
                New ArrayList From {"ID"}, New ArrayList From {Convert.ToInt32(objInstanceID)})
            gdHistory.DataSource = dt
            gvHistory.PopulateColumns()
            Dim objName As Object = objDB.cmdExecuteScalar("SELECT WFNAME FROM WFINSTANCEMASTER_LOG WHERE INSTANCEID = @ID", New ArrayList From {"ID"}, New ArrayList From {Convert.ToInt32(objInstanceID)}, True)
            If objName IsNot Nothing AndAlso Not IsDBNull(objName) Then Text = strDVTitleClient & " - " & objName.ToString
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
