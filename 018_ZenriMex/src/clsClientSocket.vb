' Talks to a server over TCP on port 3831 with ASCII messages that begin with a four-character
' command code from the constants below, followed by any payload. The constructor connects and
' runs a handshake loop. Each request method then sends its code, reads one reply buffer and
' checks that the reply starts with the same code before taking the text after it. Shared state is
' clientsocket, the blnScoketSuccess flag that gates SendMessage, and module-level values such as
' strConnectMode (1 connected, 2 not) and show_error. Only DOMAINUSER_AUTHENTICATION reconnects
' and closes by itself; SocketClose ends other sessions with QUI5.
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors

Public Class clsClientSocket
    ''' <summary>
    ''' Cleared by caught errors in the connect, receive loop, send, parse and close paths, and set
    ''' back to True on entry by most of those methods; while it is False, SendMessage sends
    ''' nothing.
    ''' </summary>
    Public blnScoketSuccess As Boolean = False
    ''' <summary>
    ''' Each InitilizeConn call replaces this with a new socket, and every send and receive method
    ''' uses this one instance.
    ''' </summary>
    Public clientsocket As System.Net.Sockets.Socket = Nothing
    Public strSourcePhysicalPath, strFileNamePath As String

    ''' <summary>
    ''' Every code is exactly four characters because ParseMessage reads only the first four
    ''' characters of a reply and the request methods cut four characters off before the payload; a
    ''' code of any other length would misalign both.
    ''' </summary>
    Public Const SocketConnect = "CON5"
    Public Const SEND = "SEN5"
    Public Const USER = "USE5"
    Public Const DOWNLOAD = "DOW5"
    Public Const UPLOAD = "UPL5"
    Public Const DELETE = "DEL5"
    Public Const INDEX = "IND5"
    Public Const COPY = "COP5"
    Public Const DIRCOPY = "DCO5"
    Public Const CUT = "CUT5"
    Public Const QUIT = "QUI5"
    Public Const RECEIVE = "REC5"
    Public Const RENAME = "REN5"
    Public Const LIMIT = "LIM5"
    Public Const LENGTH = "LEN5"
    Public Const FILENOTEFOUND = "NOT5"
    Public Const SEARCH = "SER5"
    Public Const REGULAR = "REG5"
    Public Const ERRORINSOCKET = "ERR5"
    Public Const COMPLITE = "COM5"
    Public Const STOPSENDING = "SSP5"
    Public Const EXPORT = "EXP5"
    Public Const TRANSFERWF = "TWF5"
    Public Const DATABASEINFO = "DBI5"
    Public Const DOMAINUSERAUTHENTICATION = "DUA5"
    Public Const DOMAINDETAILS = "DDE5"
    Public Const WEBCONN = "WCN5"
    Public Const KEYCOUNT = "UKC5"
    Public Const WEBEFORM = "WEF5"
    Public Const EMAILREMINDERJOBS = "ERJ5"
    Public Const ALLUSERCOUNT = "AUC5"
    Public Const WINSCHEDULER = "WSC5"
    Public Const DELWINSCHEDULER = "DTS5"
    ''' <summary>
    ''' Host and port are set once in the constructor, so InitilizeConn reconnects to the same
    ''' endpoint every time.
    ''' </summary>
    Private intPortNo As Integer
    Private serverIPAddress As String
    Private bollocked As Boolean = False
    Friend blnFlnComp As Boolean = False

    ''' <summary>
    ''' The connection is made inside the constructor, so creating an instance performs the DNS
    ''' lookup, connect and handshake before returning; failures are logged and shown through
    ''' strConnectMode instead of being thrown.
    ''' </summary>
    Public Sub New()
        blnScoketSuccess = True
        serverIPAddress = strServerName
        intPortNo = 3831
        InitilizeConn()
    End Sub

    '-------------------------------------------------
    'Purpose: Make conection to  the socket server
    '-------------------------------------------------


    Public Sub InitilizeConn()
        ' Each call builds a fresh IPv4 TCP socket and connects to the server name's first
        ' resolved address; strConnectMode becomes 1 only after DoTalk finishes the handshake
        ' loop, and any exception sets it to 2 and clears blnScoketSuccess.
        Try
            blnScoketSuccess = True
            clientsocket = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
            ' Only the first resolved address is tried; if resolution fails or returns no address,
            ' the exception lands in the Catch block and the connection is marked failed.
            Dim hostadd As System.Net.IPAddress = System.Net.Dns.Resolve(serverIPAddress).AddressList(0)
            Dim EPhost As New System.Net.IPEndPoint(hostadd, intPortNo)
            clientsocket.Connect(EPhost)
            If clientsocket.Connected = True Then
                ' Receive blocks until data arrives, so DoTalk holds this call until the server
                ' sends a code that ends the loop.
                DoTalk()
                strConnectMode = 1
            Else
                strConnectMode = 2
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            strConnectMode = 2
            blnScoketSuccess = False
            ' The exception is kept in the module-level socketException and shown in a message box
            ' only when show_error is set.
            socketException = ex
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Function IsSocketConnected(ByRef socket As System.Net.Sockets.Socket) As Boolean
        ' Reports Socket.Connected, which reflects the last I/O operation instead of probing the
        ' link; a Nothing socket throws inside the Try, is logged, and the function returns its
        ' default False.
        Try
            If socket.Connected = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Sub DoTalk()
        ' Reads replies into a 513-byte buffer, since the bound 512 gives 513 elements, and lets
        ' ParseCommand decide after each one whether to keep reading; any receive error ends the
        ' loop and clears blnScoketSuccess.
        Dim talking As Boolean = True
        Dim ServerMessage, ServerCommand As String
        While talking

            Dim serverbyte As Byte() = New [Byte](512) {}
            Try
                blnScoketSuccess = True
                Dim servermessagelength As Integer
                servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
                ' The whole buffer is decoded, trailing null bytes included; only the first four
                ' characters are inspected, so they do no harm.
                ServerMessage = System.Text.Encoding.ASCII.GetString(serverbyte)
                ' On a zero-length receive ServerCommand keeps its value from the previous pass;
                ' on the first pass it is still Nothing, which ParseCommand treats as an unknown
                ' code, so the loop stops.
                If servermessagelength > 0 Then
                    ServerCommand = ParseMessage(ServerMessage)
                End If
                talking = ParseCommand(ServerCommand, ServerMessage)
            Catch ex As Exception
                WriteLog(ex.ToString)
                talking = False
                blnScoketSuccess = False

            End Try
        End While
    End Sub

    Public Function ParseCommand(ByVal ServerCommand As String, ByVal servermessage As String) As Boolean
        ' Decides whether DoTalk keeps reading: CON5 is answered with the user message and reading
        ' continues, REC5 continues, SEN5 and every other code stop it, and an exception returns
        ' the default False, which also stops it.
        Try
            blnScoketSuccess = True
            If ServerCommand = SocketConnect Then
                Dim ServerStart As String = servermessage.Substring(4).Trim()
                ' The USER code is followed directly by the text user, so the server receives
                ' USE5user.
                SendMessage(clientsocket, USER.ToString + "user")
                Return True
            ElseIf ServerCommand = SEND.ToString Then
                Return False
            ElseIf ServerCommand = RECEIVE.ToString Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            ' Only the two connection-loss messages from the resources trigger connectionLost;
            ' other errors are just logged.
            If ex.Message = My.Resources.Err_ConnectionForciblyClosed OrElse ex.Message = My.Resources.Err_ConnectionAborted Then
                connectionLost(False, False)
            End If
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    '-------------------------------------------------
    'Purpose: Socket send Message data function
    'Arguments:socket
    '-------------------------------------------------

    Public Sub SendMessage(ByVal sendsock As System.Net.Sockets.Socket, ByVal message As String)
        ' Because of this early exit, nothing more is sent after a caught failure until some
        ' method sets the flag back to True; SocketClose sets it before sending QUIT.
        Try
            If blnScoketSuccess = False Then Exit Sub
            blnScoketSuccess = True
            Dim mbytesmessage As Byte()
            ' ASCII encoding replaces any character outside 0 to 127 with a question mark, so
            ' names or payloads containing such characters reach the server altered.
            mbytesmessage = System.Text.Encoding.ASCII.GetBytes(message)
            sendsock.Send(mbytesmessage, mbytesmessage.Length, 0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = My.Resources.Err_ConnectionForciblyClosed OrElse ex.Message = My.Resources.Err_ConnectionAborted Then
                connectionLost(False, False)
            End If
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    '-------------------------------------------------------------------
    'Purpose: Parse the Message from the messsage and return the command
    'Arguments: clientlogt message
    'Returns: sting
    '---------------------------------------------------------------------
    Public Function ParseMessage(ByVal clientlogt As String) As String
        ' The first four characters are the command code; a message shorter than four characters
        ' makes Substring throw, and the function then returns Nothing, which matches no code.
        Try
            blnScoketSuccess = True
            ParseMessage = clientlogt.Substring(0, 4)
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = My.Resources.Err_ConnectionForciblyClosed OrElse ex.Message = My.Resources.Err_ConnectionAborted Then
                connectionLost(False, False)
            End If
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    Public Function DOMAINUSER_AUTHENTICATION(ByVal UNAME As String, ByVal UPWD As String) As Short
        ' Unlike the other request methods, this one opens its own connection, handshake included,
        ' and the Finally block closes it, so each authentication runs as a separate session.
        InitilizeConn()
        If strConnectMode = 1 Then
            Try
                ' The payload is the user name and password joined by a greater-than sign, for
                ' example DUA5 followed by name>pass.
                SendMessage(clientsocket, DOMAINUSERAUTHENTICATION.ToString & UNAME & ">" & UPWD)
                Dim serverbyte As Byte() = New [Byte](512) {}
                Dim servermessage As String
                Dim servermessagelength As Integer
                Try
                    servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
                    servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
                    servermessage = servermessage.Trim(vbNullChar)
                    If servermessagelength > 0 Then
                        Dim ServerCommand As String = ParseMessage(servermessage)
                        If ServerCommand = DOMAINUSERAUTHENTICATION Then
                            ' The text after the code is converted implicitly to Short, so the
                            ' reply DUA52 yields 2; non-numeric text throws into the inner Catch,
                            ' which gives 3. A reply with another code leaves the result at its
                            ' default 0.
                            DOMAINUSER_AUTHENTICATION = servermessage.Substring(4)
                        End If
                    End If
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If show_error Then MsgBox(ex.ToString)
                    ' Returning from inside the nested Try still runs the outer Finally, so the
                    ' socket is closed on this path too.
                    Return 3
                End Try
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            Finally
                SocketClose()
            End Try
        Else
            ' A failed connection gives the same 3 as a failed receive.
            Return 3
        End If
    End Function

    Public Function DOMAIN_DETAILS() As String
        ' Uses the socket that is already open without checking strConnectMode; the result is the
        ' text after DDE5, or Nothing when the reply is empty, carries another code or an error
        ' occurs.
        Dim serverbyte As Byte() = New [Byte](512) {}
        Dim servermessage As String
        Dim servermessagelength As Integer
        Dim servercommand As String = Nothing
        Try
            SendMessage(clientsocket, DOMAINDETAILS.ToString)
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                servercommand = ParseMessage(servermessage)
                If servercommand = DOMAINDETAILS Then
                    DOMAIN_DETAILS = servermessage.Substring(4)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Function

    Public Function eForm_Validate() As String
        ' Every failure path (not connected, empty reply, other code or exception) returns the
        ' fixed string False,False; on success the server's payload is passed back unparsed for
        ' the caller to split.
        If strConnectMode = 1 Then
            Try
                SendMessage(clientsocket, WEBEFORM.ToString) 'Validate eForm Instance Allowed
                ' The 4097-byte buffer allows a much longer reply in one read than the 513-byte
                ' handshake buffer.
                Dim serverbyte As Byte() = New [Byte](4096) {}
                Dim servermessage As String = Nothing
                Dim servermessagelength As Integer
                Try
                    servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
                    servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
                    servermessage = servermessage.Trim()
                    If servermessagelength > 0 Then
                        Dim ServerCommand As String = ParseMessage(servermessage)
                        If ServerCommand = WEBEFORM Then
                            Return servermessage.Substring(4)
                        Else
                            Return "False,False"
                        End If
                    Else
                        Return "False,False"
                    End If
                Catch ex As Exception
                    Return "False,False"
                End Try
            Catch ex As Exception
                Return "False,False"
            End Try
        Else
            Return "False,False"
        End If
    End Function

    Public Function EmailReminderJobs_Validate() As String
        ' Same exchange as eForm_Validate but with the ERJ5 code; all failure paths return
        ' False,False.
        If strConnectMode = 1 Then
            Try
                SendMessage(clientsocket, EMAILREMINDERJOBS.ToString) 'Email Reminder Jobs Allowed
                Dim serverbyte As Byte() = New [Byte](4096) {}
                Dim servermessage As String = Nothing
                Dim servermessagelength As Integer
                Try
                    servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
                    servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
                    servermessage = servermessage.Trim()
                    If servermessagelength > 0 Then
                        Dim ServerCommand As String = ParseMessage(servermessage)
                        If ServerCommand = EMAILREMINDERJOBS Then
                            Return servermessage.Substring(4)
                        Else
                            Return "False,False"
                        End If
                    Else
                        Return "False,False"
                    End If
                Catch ex As Exception
                    Return "False,False"
                End Try
            Catch ex As Exception
                Return "False,False"
            End Try
        Else
            Return "False,False"
        End If
    End Function

    Public Function Enterprise_Validate() As String
        ' Same pattern with WCN5, but the fallback holds three values separated by @ signs, so
        ' callers expect three fields from this method.
        If strConnectMode = 1 Then
            Try
                SendMessage(clientsocket, WEBCONN.ToString)
                Dim serverbyte As Byte() = New [Byte](4096) {}
                Dim servermessage As String = Nothing
                Dim servermessagelength As Integer
                Try
                    servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
                    servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
                    servermessage = servermessage.Trim()
                    If servermessagelength > 0 Then
                        Dim ServerCommand As String = ParseMessage(servermessage)
                        If ServerCommand = WEBCONN Then
                            Return servermessage.Substring(4)
                        Else
                            Return "False@False@False"
                        End If
                    Else
                        Return "False@False@False"
                    End If
                Catch ex As Exception
                    Return "False@False@False"
                End Try
            Catch ex As Exception
                Return "False@False@False"
            End Try
        Else
            Return "False@False@False"
        End If
    End Function
    Public Function DATABASEINFORMATION() As Boolean
        ' Sends DBI5 without checking strConnectMode. On a DBI5 reply it writes four values
        ' separated by greater-than signs to the current user's registry key, in order: database
        ' name, SQL instance name, password and the AD value. For example, the payload
        ' Sales>SRV01>pw>True stores DBName Sales, SQLInstanceName SRV01, DBpwd pw and AD True.
        SendMessage(clientsocket, DATABASEINFO.ToString)
        Dim serverbyte As Byte() = New [Byte](4096) {}
        Dim servermessage As String
        Dim servermessagelength As Integer
        Try
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                Dim ServerCommand As String = ParseMessage(servermessage)
                Dim serverinfo As String
                If ServerCommand = DATABASEINFO Then
                    serverinfo = servermessage.Substring(4)
                    ' With fewer than four parts an index throws, the Catch returns False, and any
                    ' values written before that index stay in the registry.
                    Dim strUserInfo As String() = serverinfo.Split(">"c)
                    ' OpenSubKey returns Nothing when the key does not exist, so a missing key
                    ' throws here and the method returns False before writing anything.
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("DBName", strUserInfo(0))
                    ' The instance the user chose and asked to keep (frmSQLconnect) stays.
                    If CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("remUsrSQLsrv")) <> "True" Then Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("SQLInstanceName", strUserInfo(1))
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("DBpwd", strUserInfo(2))
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("AD", strUserInfo(3))
                    Return True
                ElseIf ServerCommand = ERRORINSOCKET Then
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function USERKEYCOUNTINFO() As Integer
        ' Expects a reply such as UKC512,True: the last comma-separated part sets the module-level
        ' blnshowbarcode and the first part carries the key count, so this example sets
        ' blnshowbarcode to True and returns 12.
        SendMessage(clientsocket, KEYCOUNT.ToString)
        Dim serverbyte As Byte() = New [Byte](4096) {}
        Dim servermessage As String
        Dim servermessagelength As Integer
        Dim intKeyCount As Integer = 0
        Try
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                ' Without a comma, Last returns the whole reply, CBool fails on it and the Catch
                ' returns 0; blnshowbarcode is set before the command code is checked.
                blnshowbarcode = CBool(servermessage.ToString().Split(",").Last().ToString())
                servermessage = servermessage.ToString.Split(",").First().ToString
                Dim ServerCommand As String = ParseMessage(servermessage)
                If ServerCommand = KEYCOUNT Then
                    intKeyCount = CInt(servermessage.Substring(4))
                End If
            End If
            Return intKeyCount
        Catch ex As Exception
            Return intKeyCount
        End Try
    End Function

    Public Function GETALLUSERCOUNTS() As String
        ' Returns the text after AUC5 unparsed, or Nothing when the reply is empty, carries
        ' another code or the receive fails.
        SendMessage(clientsocket, ALLUSERCOUNT.ToString)
        Dim serverbyte As Byte() = New [Byte](4096) {}
        Dim servermessage As String
        Dim servermessagelength As Integer
        Dim strCounts As String
        Try
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                Dim ServerCommand As String = ParseMessage(servermessage)
                If ServerCommand = ALLUSERCOUNT Then
                    strCounts = servermessage.Substring(4)
                End If
            End If
            Return strCounts
        Catch ex As Exception
            Return strCounts
        End Try
    End Function

    Public Function CREATEWINDOWSCHEDULER(ByVal strDetails As String) As Boolean
        ' The details are logged through WriteLogServer before sending; the request is WSC5, a
        ' question mark, then the details, and the reply's command code is compared just as in the
        ' other methods.
        WriteLogServer(strDetails)
        SendMessage(clientsocket, WINSCHEDULER.ToString & "?" & strDetails)
        Dim serverbyte As Byte() = New [Byte](4096) {}
        Dim servermessage As String
        Dim servermessagelength As Integer
        Try
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                Dim ServerCommand As String = ParseMessage(servermessage)
                Dim serverinfo As String
                If ServerCommand = WINSCHEDULER Then
                    serverinfo = servermessage.Substring(4)
                End If
            End If
            Return True
        Catch ex As Exception
            Return True
        End Try
    End Function

    Public Function DELETEWINDOWSCHEDULER(ByVal JobName As String) As Boolean
        ' Sends DTS5, a question mark and the job name; a DTS5 reply carries Boolean text that is
        ' returned, so DTS5True gives True and DTS5False gives False. A reply with another code
        ' gives False, and so does an empty reply, through the function's default.
        WriteLogServer(JobName)
        SendMessage(clientsocket, DELWINSCHEDULER.ToString & "?" & JobName)
        Dim serverbyte As Byte() = New [Byte](4096) {}
        Dim servermessage As String
        Dim servermessagelength As Integer
        Try
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                Dim ServerCommand As String = ParseMessage(servermessage)
                Dim serverinfo As String
                If ServerCommand = DELWINSCHEDULER Then
                    serverinfo = servermessage.Substring(4)
                    Return CBool(serverinfo)
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

    Public Function RecMsg(ByRef rec() As Byte) As Integer
        ' Receives straight into the caller's buffer and returns the byte count; on any exception
        ' it logs, calls connectionLost without checking the message, and returns the default 0.
        Try
            Return clientsocket.Receive(rec, rec.Length, 0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            connectionLost(False, False)
            If show_error Then MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    Public Function RecevieMessage() As Boolean

        ' Waits for a status reply: REC5 gives True, ERR5 gives False, LIM5 shows message A99 and
        ' gives False, and DUA5 converts its payload to Boolean. Any other code is skipped by
        ' reading the next message recursively, one call level per skipped message, and an empty
        ' read returns False.
        Dim serverbyte As Byte() = New [Byte](512) {}
        Dim servermessage As String
        Dim servermessagelength As Integer

        Try
            servermessagelength = clientsocket.Receive(serverbyte, serverbyte.Length, 0)
            servermessage = System.Text.Encoding.ASCII.GetString(serverbyte)
            servermessage = servermessage.Trim(vbNullChar)
            If servermessagelength > 0 Then
                Dim ServerCommand As String = ParseMessage(servermessage)
                If ServerCommand = RECEIVE Then
                    Return True
                End If
                If ServerCommand = ERRORINSOCKET Then 'Client tried to donwload file,again server recieved a command.
                    Return False

                ElseIf ServerCommand = LIMIT Then
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Return False
                ElseIf ServerCommand = DOMAINUSERAUTHENTICATION Then
                    ' The payload is converted implicitly to Boolean, so DUA5True gives True; text
                    ' that is not a Boolean throws, is logged, and the function returns False.
                    Return servermessage.Substring(4)
                Else
                    Return RecevieMessage()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ex.Message = My.Resources.Err_ConnectionForciblyClosed OrElse ex.Message = My.Resources.Err_ConnectionAborted Then
                connectionLost(False, False)
            End If
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Function

    Public Sub SocketClose()
        ' Sets blnScoketSuccess to True first so SendMessage is not skipped after an earlier
        ' failure, then sends QUI5 followed by a space and Quit and closes the socket; SendMessage
        ' catches its own errors, so Close still runs if that send fails.
        Try
            blnScoketSuccess = True
            If Not clientsocket Is Nothing Then
                SendMessage(clientsocket, QUIT.ToString + " Quit")
                clientsocket.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = My.Resources.Err_ConnectionForciblyClosed OrElse ex.Message = My.Resources.Err_ConnectionAborted Then
                connectionLost(False, False)
            End If
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
