Namespace My

    ''' <summary>
    ''' The start: one console per machine; the database named under the server key is tried, and
    ''' when it can't be opened the repair/restore window comes first; then frmServer, whose Load
    ''' logs the administrator in.
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThrough()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            If Global.Server_Application.frmServer.IsAlreadyRunning() Then
                Environment.Exit(0)
            End If
            If Global.Server_Application.frmServer.ReadServerKey() IsNot Nothing Then
                Dim db As New Global.DBOperation.clsSQLDBOperation(connectionString)
                If Not db.blnConOpen Then
                    Using frm As New Global.Server_Application.frmDBCorruptForm
                        frm.ShowDialog()
                    End Using
                Else
                    objDB = db
                End If
            End If
            Me.MainForm = New Global.Server_Application.frmServer
        End Sub

    End Class

End Namespace
