Imports Microsoft.Win32

''' <summary>
''' The mail server the suite sends its mails through, as the server setup stores it under
''' HKLM\Software\Melranex\DVSB\Server (SMTPHOST, SMTPPORTNO, SMTPUSERNAME, SMTPPWD encrypted,
''' SMTPENABLEDSSL, SMTPSENDEREMAIL, SMTPSENDERNAME, ENABLEEMAILALERT, CLIENTSIDEALERT). Each
''' value is read when asked for, so a change made by the server manager is seen at once.
''' </summary>
Public NotInheritable Class SMTPSettings

    Private Sub New()
    End Sub

    Private Shared Function ServerValue(ByVal strName As String) As String
        Try
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False)
            If key Is Nothing Then Return ""
            Return CStr(key.GetValue(strName, ""))
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return ""
        End Try
    End Function

    Public Shared ReadOnly Property SMTPHost() As String
        Get
            Return ServerValue("SMTPHOST")
        End Get
    End Property

    ''' <summary>The port; 25, the standard SMTP port, when none is set.</summary>
    Public Shared ReadOnly Property PortNo() As Integer
        Get
            Dim strPort As String = ServerValue("SMTPPORTNO")
            Return If(IsNumeric(strPort), CInt(strPort), 25)
        End Get
    End Property

    Public Shared ReadOnly Property UserName() As String
        Get
            Return ServerValue("SMTPUSERNAME")
        End Get
    End Property

    Public Shared ReadOnly Property Pwd() As String
        Get
            Dim strPwd As String = ServerValue("SMTPPWD")
            If strPwd = "" Then Return ""
            Return DecryptString(strPwd)
        End Get
    End Property

    Public Shared ReadOnly Property EnabledSSL() As Boolean
        Get
            Return ServerValue("SMTPENABLEDSSL").ToUpper(Cl_En) = "TRUE"
        End Get
    End Property

    Public Shared ReadOnly Property SenderEmail() As String
        Get
            Return ServerValue("SMTPSENDEREMAIL")
        End Get
    End Property

    Public Shared ReadOnly Property SenderName() As String
        Get
            Return ServerValue("SMTPSENDERNAME")
        End Get
    End Property

    ''' <summary>Whether the server sends e-mail alerts at all.</summary>
    Public Shared ReadOnly Property EnableEmailAlerts() As Boolean
        Get
            Return ServerValue("ENABLEEMAILALERT").ToUpper(Cl_En) = "TRUE"
        End Get
    End Property

    ''' <summary>Whether the clients may set up their own alerts (cabinet and folder alerts).</summary>
    Public Shared ReadOnly Property ClientSideAlert() As Boolean
        Get
            Return ServerValue("CLIENTSIDEALERT").ToUpper(Cl_En) = "TRUE"
        End Get
    End Property

End Class
