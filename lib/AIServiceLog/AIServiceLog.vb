Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The log of what the AI service was asked (AI_TRANSACTLOG), newest first, between two dates:
''' when, by whom, for which document and profile, the tokens it took and how it ended, with the
''' total of tokens. InitialiseControl reads the last 30 days; Show reads the dates chosen. Without
''' a ConnectionString the program's own connection is used.
''' </summary>
Public Class AIServiceLog
    Inherits XtraUserControl

    Private ReadOnly dtFrom As New DateEdit With {.Width = 110}
    Private ReadOnly dtTo As New DateEdit With {.Width = 110}
    Private WithEvents btnShow As New SimpleButton With {.Text = "Show", .Width = 70}
    Private ReadOnly lblTotal As New LabelControl With {.AutoSizeMode = LabelAutoSizeMode.Horizontal}
    Private ReadOnly gdLog As GridControl
    Private ReadOnly gvLog As GridView

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt = UseAt.Client

    Public Sub New()
        gdLog = New GridControl With {.Dock = DockStyle.Fill}
        gvLog = New GridView(gdLog)
        gdLog.MainView = gvLog
        gvLog.OptionsView.ShowGroupPanel = False
        gvLog.OptionsBehavior.Editable = False
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        flow.Controls.AddRange(New Control() {New Label With {.Text = "From", .AutoSize = True}, dtFrom, New Label With {.Text = "To", .AutoSize = True}, dtTo, btnShow, lblTotal})
        Controls.Add(gdLog)
        Controls.Add(flow)
        Size = New Size(700, 420)
    End Sub

    ''' <summary>Reads the log of the last 30 days.</summary>
    Public Sub InitialiseControl()
        dtTo.DateTime = Date.Today
        dtFrom.DateTime = Date.Today.AddDays(-30)
        FillLog()
    End Sub

    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow.Click
        FillLog()
    End Sub

    Private Sub FillLog()
        Try
            Dim dt As DataTable
            Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
                dt = db.Table("SELECT L.TRANSDATE, COALESCE(U.FULLNAME, L.USERID) AS USERNAME, COALESCE(C.FILENAME, L.FILENAME) AS DOCUMENT, " &
                              "P.PROFILENAME AS PROFILE, L.TOTALTOKENS, L.STATUS FROM AI_TRANSACTLOG L " &
                              "LEFT JOIN USERMASTER U ON U.USERID = L.USERID LEFT JOIN CONTAINER C ON C.FILEID = L.FILEID " &
                              "LEFT JOIN PROFILE P ON P.PROFILEID = L.PROFILEID " &
                              "WHERE L.TRANSDATE >= @FROM AND L.TRANSDATE < @TO ORDER BY L.TRANSDATE DESC",
                              "@FROM", dtFrom.DateTime.Date, "@TO", dtTo.DateTime.Date.AddDays(1))
            End Using
            gdLog.DataSource = dt
            lblTotal.Text = "Tokens: " & dt.Rows.Cast(Of DataRow).Sum(Function(r) If(IsDBNull(r("TOTALTOKENS")), 0, CInt(r("TOTALTOKENS"))))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The rows shown.</summary>
    Friend ReadOnly Property Log As DataTable
        Get
            Return TryCast(gdLog.DataSource, DataTable)
        End Get
    End Property

End Class
