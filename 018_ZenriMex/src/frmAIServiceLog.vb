''' <summary>
''' On load, sets the icon and gives AiServiceLog1 the shared connection string before initialising
''' it; any failure is logged as a client error.
''' </summary>
Public Class frmAIServiceLog

    Private Sub frmAIServiceLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            AiServiceLog1.ConnectionString = connectionString
            AiServiceLog1.InitialiseControl()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
