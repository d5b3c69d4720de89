Namespace My

    ''' <summary>
    ''' The client's start. While the splash shows, the client links to the document server,
    ''' opens the database and asks what the licence allows; then the user logs in, and only then
    ''' is the main window made (it reads the user's settings as it is made). When the database
    ''' cannot be opened, the SQL Server instance is asked for (AskDatabase). When the server or the
    ''' database cannot be reached, or the login is given up, the client ends without a main window.
    ''' </summary>
    Partial Friend Class MyApplication

        ''' <summary>The auto-save of edited checked-out files, started with the session and stopped at exit.</summary>
        Private objFileTracing As FileTracingHandler

        Protected Overrides Function OnStartup(ByVal eventArgs As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
            Dim strRefusal As String = Nothing
            If Not ConnectServer() Then
                strRefusal = String.Format(My.Resources.Login_NoServer, strServerName)
            ElseIf Not OpenDatabase() Then
                Me.HideSplashScreen()
                If Not AskDatabase() Then strRefusal = My.Resources.Login_NoDatabase
            End If
            Me.HideSplashScreen()
            If strRefusal IsNot Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show(strRefusal, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                eventArgs.Cancel = True
                Return False
            End If
            ReadLicence()
            Using frm As New frmLogin
                If frm.ShowDialog() <> DialogResult.OK Then
                    eventArgs.Cancel = True
                    Return False
                End If
            End Using
            Return MyBase.OnStartup(eventArgs)
        End Function

        Protected Overrides Sub OnCreateMainForm()
            objMain = New frmMain
            Me.MainForm = objMain
            objFileTracing = New FileTracingHandler
            objFileTracing.SendCommand("START")
        End Sub

        Protected Overrides Sub OnShutdown()
            objFileTracing.SendCommand("STOP")
            EndSession()
            MyBase.OnShutdown()
        End Sub
    End Class
End Namespace
