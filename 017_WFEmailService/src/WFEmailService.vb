Imports System.ServiceProcess
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' The workflow e-mail service: on start it connects to the database named under the server key
''' (HKLM\Software\Melranex\DVSB\Server: Server, DBName, DBUser, DBpwd) and then, every minute,
''' runs the workflow mail pass (WFEmail) and the queued workflow exports (WFExport), each on its
''' own timer; a pass starts again a minute after the last one ended. Mail goes out through the
''' SMTP settings of DVCommon.SMTPSettings.
''' </summary>
Public Class WFEmailService
    Inherits ServiceBase

    Private Const Interval As Integer = 60000
    Private tmrAutoWFAction As Timer
    Private tmrWFExport As Timer

    Public Sub New()
        ServiceName = "WFEmailService"
    End Sub

    Public Shared Sub Main()
        ServiceBase.Run(New ServiceBase() {New WFEmailService})
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False)
            connectionString = GetSQLConnectionStringBuilder(CStr(key.GetValue("Server", "localhost")), CStr(key.GetValue("DBUser", "DVSBSA")),
                                                             DecryptString(CStr(key.GetValue("DBpwd", ""))), CStr(key.GetValue("DBName", "DVSB")))
            MelranexBL.mainmodule.ConnectionString = connectionString
            tmrAutoWFAction = New Timer(AddressOf tmrAutoWFAction_Tick, Nothing, Timeout.Infinite, Timeout.Infinite)
            tmrWFExport = New Timer(AddressOf tmrWFExport_Tick, Nothing, Timeout.Infinite, Timeout.Infinite)
            tmrAutoWFAction.Change(0, Timeout.Infinite)
            tmrWFExport.Change(0, Timeout.Infinite)
        Catch ex As Exception
            WriteLogError(LogLocation.clsEmail, ex)
        End Try
    End Sub

    Protected Overrides Sub OnStop()
        For Each tmr In New Timer() {tmrAutoWFAction, tmrWFExport}
            If tmr IsNot Nothing Then tmr.Dispose()
        Next
    End Sub

    Private Sub tmrAutoWFAction_Tick(ByVal state As Object)
        Try
            Using objWFEmail As New WFEmail
                objWFEmail.tmrAutoWFAction_TimerCallBack()
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.clsEmail, ex)
        Finally
            Try
                tmrAutoWFAction.Change(Interval, Timeout.Infinite)
            Catch ex As ObjectDisposedException
            End Try
        End Try
    End Sub

    Private Sub tmrWFExport_Tick(ByVal state As Object)
        Try
            Using objWFExport As New WFExport
                objWFExport.Workflow_Export()
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.SchedulerService, ex)
        Finally
            Try
                tmrWFExport.Change(Interval, Timeout.Infinite)
            Catch ex As ObjectDisposedException
            End Try
        End Try
    End Sub

End Class
