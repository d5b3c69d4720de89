Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' All the comments of a workflow run: the run's own (WFINSTANCEMASTER.COMMENTS) and those given with
''' each action, newest first, with the step, action, who and when. Written from its caller
''' (frmWFProcessEx "all comments": New(instance id)).
''' </summary>
Public Class frmWFComments
    Inherits XtraForm

    Private ReadOnly intInstanceID As Integer
    Private ReadOnly gdComments As New DevExpress.XtraGrid.GridControl
    Private ReadOnly gvComments As New DevExpress.XtraGrid.Views.Grid.GridView

    Public Sub New(ByVal InstanceID As Object)
        intInstanceID = Convert.ToInt32(InstanceID)
        Text = strDVTitleClient & " - Comments"
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        MinimizeBox = False
        ClientSize = New Size(620, 320)
        gdComments.MainView = gvComments
        gvComments.GridControl = gdComments
        gdComments.ViewCollection.Add(gvComments)
        gdComments.Dock = DockStyle.Fill
        gvComments.OptionsBehavior.Editable = False
        gvComments.OptionsView.ShowGroupPanel = False
        gvComments.OptionsView.RowAutoHeight = True
        Controls.Add(gdComments)
        AddHandler Load, AddressOf frmWFComments_Load
    End Sub

    Friend ReadOnly Property Comments As DataTable
        Get
            Return TryCast(gdComments.DataSource, DataTable)
        End Get
    End Property

    Private Sub frmWFComments_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT S.STEPNAME AS STEP, T.ACTIONNAME AS ACTION, COALESCE(U.FULLNAME, A.ACTIONBY) AS ACTIONBY, A.ACTIONDATE, A.COMMENTS " &
                "FROM WFUSERACTIONS A INNER JOIN WFINSTANCEDDETAILS D ON D.PROCESSID = A.PROCESSID " &
                "LEFT JOIN WFSTEPS S ON S.STEPID = D.STEPID LEFT JOIN WFSTEPTRANSITIONS T ON T.TRANSID = A.TRANSID " &
                "LEFT JOIN USERMASTER U ON U.USERID = A.ACTIONBY WHERE D.INSTANCEID = @ID AND A.COMMENTS IS NOT NULL AND A.COMMENTS <> '' ORDER BY A.ACTIONDATE DESC",
                New ArrayList From {"ID"}, New ArrayList From {intInstanceID})
            Dim objStart As Object = objDB.cmdExecuteScalar("SELECT COMMENTS FROM WFINSTANCEMASTER WHERE INSTANCEID = @ID", New ArrayList From {"ID"}, New ArrayList From {intInstanceID}, True)
            If objStart IsNot Nothing AndAlso Not IsDBNull(objStart) AndAlso objStart.ToString.Trim <> "" Then
                Dim dr As DataRow = dt.NewRow
                dr("STEP") = "Start"
                dr("COMMENTS") = objStart.ToString
                dt.Rows.Add(dr)
            End If
            gdComments.DataSource = dt
            gvComments.PopulateColumns()
            If gvComments.Columns("COMMENTS") IsNot Nothing Then gvComments.Columns("COMMENTS").Width = 260
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
