Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>The users and their connection: who is logged in now and from which computer (USERMASTER LOGIN, COMPUTERNAME).</summary>
Public Class DVUserLog
    Inherits XtraUserControl

    Private ReadOnly gdLog As New GridControl With {.Dock = DockStyle.Fill}
    Private ReadOnly gvLog As New GridView(gdLog)
    Private WithEvents btnRefresh As New SimpleButton With {.Text = "Refresh", .Dock = DockStyle.Bottom}

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt
    Public Property ScaleFactor As Single = 1

    Public Sub New()
        gdLog.MainView = gvLog
        gvLog.OptionsBehavior.Editable = False
        gvLog.OptionsView.ShowGroupPanel = False
        Controls.Add(gdLog)
        Controls.Add(btnRefresh)
        Size = New Size(500, 300)
    End Sub

    Private Sub DVUserLog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then RefreshLog()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        RefreshLog()
    End Sub

    Friend Sub RefreshLog()
        Try
            Using db As ParamDatabase = OpenDB(ConnectionString)
                gdLog.DataSource = db.Table("SELECT USERNAME, FULLNAME, CASE WHEN LOGIN=1 THEN 'Yes' ELSE 'No' END AS LOGGEDIN, COMPUTERNAME FROM USERMASTER WHERE DELFLAG='1' ORDER BY USERNAME")
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
