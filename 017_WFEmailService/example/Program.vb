''' <summary>
''' Does the Service Control Manager's part for the workflow e-mail service under Mono, where the
''' service's own Sub Main (ServiceBase.Run) only answers "Use mono-service to start service
''' processes": starts the service (OnStart), lets it run for the seconds given as the first
''' argument or until Ctrl+C, then stops it (OnStop).
''' </summary>
Module Program
    Private Class ServiceControl
        Inherits WF_Email_Service.WFEmailService
        Public Sub Start(ByVal args() As String)
            OnStart(args)
        End Sub
        Public Sub [Stop]()
            OnStop()
        End Sub
    End Class

    Sub Main(ByVal args() As String)
        Dim stopped As New Threading.ManualResetEvent(False)
        AddHandler Console.CancelKeyPress, Sub(sender, e)
                                               e.Cancel = True
                                               stopped.Set()
                                           End Sub
        Dim service As New ServiceControl()
        service.Start(New String() {})
        Console.WriteLine("Workflow e-mail service started.")
        If args.Length > 0 Then stopped.WaitOne(TimeSpan.FromSeconds(CDbl(args(0)))) Else stopped.WaitOne()
        service.Stop()
        Console.WriteLine("Workflow e-mail service stopped.")
    End Sub
End Module
