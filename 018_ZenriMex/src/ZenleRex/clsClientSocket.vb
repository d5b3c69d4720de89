' A TCP client for a file server that speaks in ASCII messages, each starting with a
' four-character code such as "SEN5" or "REC5" and followed by a payload. Constructing it connects
' at once and runs a blocking handshake loop (DoTalk/ParseCommand) that answers the server's
' connect code with a user message and ends when the server sends its send code. The transfer
' methods (DownloadFile, uploadfile, SearchFiles, RecevieMessage) then all read and write on the
' one shared socket, so callers must run them one at a time and in the order the server expects.
' The shared flag blnScoketSuccess is set False by failures, and while it is False SendMessage
' sends nothing. Errors whose message text matches a forced-close or aborted-connection wording
' call connectionLost.
Imports ZenriMex
Imports System.Net.Sockets
Imports System.IO

Namespace Global.ZenleRex
Public Class clsClientSocket

    ''' <summary>
    ''' Shared status flag: most operations set it True on entry and False when they fail.
    ''' SendMessage returns without sending while it is False, so one failure silences later sends
    ''' until InitilizeConn, SocketClose, DoTalk, ParseCommand or ParseMessage sets it True again.
    ''' </summary>
    Public blnScoketSuccess As Boolean = False
    ''' <summary>
    ''' The single socket used by every method here; each InitilizeConn call replaces it with a new
    ''' one.
    ''' </summary>
    Public clientsocket As Socket = Nothing

#Region "Connection Constants"
    ''' <summary>
    ''' Each code is matched against the first four characters of a received message by
    ''' ParseMessage, so every code must stay exactly four characters long, and outgoing messages
    ''' put the code first with the payload directly after it.
    ''' </summary>
    Public Const SocketConnect As String = "CON5"
    Public Const SEND As String = "SEN5"
    Public Const USER As String = "USE5"
    Public Const DOWNLOAD As String = "DOW5"
    Public Const UPLOAD As String = "UPL5"
    Public Const DELETE As String = "DEL5"
    Public Const INDEX As String = "IND5"
    Public Const COPY As String = "COP5"
    Public Const DIRCOPY As String = "DCO5"
    Public Const CUT As String = "CUT5"
    Public Const QUIT As String = "QUI5"
    Public Const RECEIVE As String = "REC5"
    Public Const RENAME As String = "REN5"
    Public Const LIMIT As String = "LIM5"
    Public Const LENGTH As String = "LEN5"
    Public Const FILENOTEFOUND As String = "NOT5"
    Public Const SEARCH As String = "SER5"
    Public Const REGULAR As String = "REG5"
    Public Const ERRORINSOCKET As String = "ERR5"
    Public Const COMPLITE As String = "COM5"
    Public Const STOPSENDING As String = "SSP5"
    Public Const EXPORT As String = "EXP5"
#End Region

#Region "Private Variables (Client Socket)"
    ''' <summary>
    ''' Port and server name are filled in by the constructor before InitilizeConn reads them.
    ''' </summary>
    Private intPortNo As Int32
    Private serverIPAddress As String
    ''' <summary>
    ''' In DownloadFile this is sent to the server as the path of the file being requested; in
    ''' uploadfile it is the local file that is opened and streamed.
    ''' </summary>
    Public strSourcePhysicalPath As String
    ''' <summary>
    ''' Set back to False when an upload is acknowledged with the receive code and when search
    ''' results have been collected.
    ''' </summary>
    Dim bollocked As Boolean = False
    ''' <summary>
    ''' Relative path appended to the download or checkout folder; in export mode it is used on its
    ''' own as the full destination path.
    ''' </summary>
    Public strFileNamePath As String
    ''' <summary>
    ''' False while uploadfile is running. It becomes True when the server answers with the receive
    ''' code or when the upload fails, so code waiting on it sees the end in both cases.
    ''' </summary>
    Friend blnFlnComp As Boolean = False
#End Region


#Region "Connection operations"


    'To initilize TCP Connection
    Sub New()
        blnScoketSuccess = True
        serverIPAddress = strServerName 'Server IP address
        ' Fixed server port; the address comes from strServerName.
        intPortNo = 3831 'port No
        ' Connects and runs the whole handshake before the constructor returns, so construction
        ' blocks until the server ends the handshake or the socket fails.
        InitilizeConn()
        ' GetTempPath already ends with a separator, so the download path set below names the same
        ' folder that is checked and created here.
        If Not System.IO.Directory.Exists(System.IO.Path.GetTempPath() & "\Docsvault") Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath() & "\Docsvault")
        End If
        strDownloadPath = System.IO.Path.GetTempPath() & "Docsvault"
    End Sub

    ''' <summary>
    ''' Builds a fresh IPv4 stream socket, resolves the server name, connects, and runs DoTalk.
    ''' strConnectMode becomes 1 only after the handshake returns, and 2 if the socket is not
    ''' connected or anything throws; in that case the exception is also stored in socketException.
    ''' </summary>
    Public Sub InitilizeConn()
        Try
            blnScoketSuccess = True
            'Create the ClientSocket object
            clientsocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            'Connect to the server
            Dim ipadress As System.Net.IPAddress
            Dim server As System.Net.IPEndPoint
            ' Only the first address returned by name resolution is tried.
            ipadress = System.Net.Dns.Resolve(serverIPAddress).AddressList(0)
            server = New System.Net.IPEndPoint(ipadress, intPortNo)

            'Connect to server
            clientsocket.Connect(server)
            If clientsocket.Connected = True Then
                DoTalk()
                strConnectMode = 1
            Else
                strConnectMode = 2
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            strConnectMode = 2
            blnScoketSuccess = False
            socketException = ex
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the socket's Connected property, which reports the state as of the last socket
    ''' operation rather than probing the link. If reading it throws, the error is logged and the
    ''' function returns its default of False.
    ''' </summary>
    Public Function IsSocketConnected(ByRef socket As Socket) As Boolean
        Try
            If socket.Connected Then
                Return True
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

#End Region

#Region "A seperate Thread to listen the responces from the server socket"

    ''' <summary>
    ''' Handshake loop: each pass blocks on a receive, decodes the bytes as ASCII, takes the
    ''' four-character code, and lets ParseCommand decide whether to keep listening. It ends when
    ''' ParseCommand returns False or a receive throws; in the second case blnScoketSuccess is set
    ''' False.
    ''' </summary>
    Public Sub DoTalk()
        Dim keep(1) As Boolean
        keep(0) = True

        While (keep(0) = True)
            ' A VB upper bound of 512 gives a 513-byte buffer.
            Dim msg As Byte() = New Byte(512) {}
            Dim servermsg As String
            Try
                Dim ServerCommand As String
                blnScoketSuccess = True

                'Waiting for Socket Messages
                Dim c As Integer = clientsocket.Receive(msg, msg.Length, 0)
                ' The whole buffer is decoded, not just the c bytes received, so servermsg carries
                ' NUL padding after the payload.
                servermsg = System.Text.Encoding.ASCII.GetString(msg)

                'if any message recieved parse it
                If c > 0 Then
                    ServerCommand = ParseMessage(servermsg)
                End If
                keep(0) = ParseCommand(ServerCommand, servermsg)
            Catch ex As Exception
                WriteLog(ex.ToString)
                keep(0) = False
                blnScoketSuccess = False
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Decides whether DoTalk keeps listening. The connect code is answered with a user message and
    ''' keeps the loop going, and the receive code also keeps it going. The send code, and any other
    ''' or missing code, returns False and ends the handshake.
    ''' </summary>
    Public Function ParseCommand(ByVal ServerCommand As String, ByVal servermessage As String) As Boolean
        Try
            Dim username As String
            blnScoketSuccess = True

            'Connection to the Server is established
            If ServerCommand = SocketConnect Then
                username = servermessage.Substring(4)
                username = username.Trim()
                ' The reply is the literal text "USE5user".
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
            ' Connection loss is recognised only by these two exact exception message texts; any
            ' other wording is just logged.
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' ASCII-encodes the whole message and sends it in one Send call; for example "QUI5 Quit" goes
    ''' out as 9 bytes. Nothing is sent while blnScoketSuccess is False, and a send error sets it
    ''' False.
    ''' </summary>
    Public Sub SendMessage(ByVal sendsock As Socket, ByVal message As String)
        Try
            If blnScoketSuccess = False Then Exit Sub
            blnScoketSuccess = True
            Dim msg() As Byte = System.Text.Encoding.ASCII.GetBytes(message)
            sendsock.Send(msg, msg.Length, 0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If

            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Miscellaneous operations"

    ''' <summary>
    ''' Returns the first four characters, so "LEN5 20480" gives "LEN5". A string shorter than four
    ''' characters throws; the error is logged, blnScoketSuccess is set False and Nothing is
    ''' returned.
    ''' </summary>
    Public Function ParseMessage(ByVal clientlogt As String) As String
        Try
            Dim Temp As String
            blnScoketSuccess = True
            Temp = clientlogt.Substring(0, 4)
            Return Temp
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If

            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs in two phases. First it waits for the length code, opens the destination chosen by the
    ''' flags, and sends the send code with the source path and export flag. Then it receives
    ''' 4096-byte chunks until the announced length is written, acknowledging each chunk. It returns
    ''' True only after the full length has been received.
    ''' </summary>
    Public Function DownloadFile(Optional ByVal blnIsCheckoutFile As Boolean = False, Optional ByVal blnExport As Boolean = False) As Boolean
        Dim tempFileStream As System.IO.FileStream
        Dim fileBytes() As Byte
        Try
            If clientsocket.Connected = True Then
                Dim blnexists As Boolean
                Dim lonTotlen As Long = 0
                Dim lngReclen As Long = 0
                Dim lngAvailiable As Long
                Dim msgbyte() As Byte
                Dim rlength As Integer
                Dim msg As String
                blnexists = False
                'to know total lenth of file download
                While blnexists = False
                    msgbyte = New Byte(512) {}
                    'Waiting for Socket Messages
                    rlength = clientsocket.Receive(msgbyte, msgbyte.Length, 0)
                    msg = System.Text.Encoding.ASCII.GetString(msgbyte)
                    If rlength > 0 Then
                        'Recieving the responce message from the server
                        Dim Smstype As String = ParseMessage(msg)
                        If Smstype = LENGTH Then
                            ' There are three destinations. The normal download goes to
                            ' strDownloadPath\strFileNamePath, and an existing file is deleted
                            ' first because CreateNew fails on an existing file. A checkout goes
                            ' under strCheckoutFilePath and is overwritten via FileMode.Create. An
                            ' export uses strFileNamePath as the whole path.
                            If blnIsCheckoutFile = False Then
                                'download file directory create
                                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDownloadPath.ToString + "\" + strFileNamePath.ToString)) Then
                                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strDownloadPath.ToString + "\" + strFileNamePath.ToString))
                                End If
                                If System.IO.File.Exists(strDownloadPath.ToString + "\" + strFileNamePath.ToString) = True Then
                                    Try
                                        ' Clearing the attributes lets a read-only file be
                                        ' deleted; if clearing them fails, the error is ignored
                                        ' and the delete is still tried.
                                        System.IO.File.SetAttributes(strDownloadPath.ToString + "\" + strFileNamePath.ToString, IO.FileAttributes.Normal)
                                    Catch ex As Exception

                                    End Try
                                    System.IO.File.Delete(strDownloadPath.ToString + "\" + strFileNamePath.ToString)

                                End If
                                'give destination file path and create file
                                tempFileStream = New System.IO.FileStream(strDownloadPath.ToString + "\" + strFileNamePath.ToString, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
                            Else
                                If blnExport = False Then
                                    'checkout directory create
                                    If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strCheckoutFilePath.ToString + "\" + strFileNamePath.ToString)) Then
                                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strCheckoutFilePath.ToString + "\" + strFileNamePath.ToString))
                                    End If

                                    ' give checkout destination file path and create file
                                    tempFileStream = New System.IO.FileStream(strCheckoutFilePath.ToString + "\" + strFileNamePath.ToString, System.IO.FileMode.Create, System.IO.FileAccess.Write)

                                ElseIf blnExport = True Then
                                    'export directory create
                                    If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strFileNamePath.ToString)) Then
                                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strFileNamePath.ToString))
                                    End If

                                    'to delete if file with same name already exixt 

                                    If System.IO.File.Exists(strFileNamePath.ToString) = True Then
                                        System.IO.File.Delete(strFileNamePath.ToString)
                                    End If

                                    'create file 
                                    tempFileStream = New System.IO.FileStream(strFileNamePath.ToString, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
                                End If
                            End If

                            ' The byte count is the text after the code. For "LEN5 20480" the loop
                            ' below runs until 20480 bytes have been counted, whatever the chunk
                            ' sizes.
                            lngAvailiable = Long.Parse(msg.Substring(4).ToString.Trim)
                            ' The request is sent only after the destination file is open. It
                            ' takes the form "SEN5" + source path + ">" + "True" or "False" for
                            ' export.
                            SendMessage(clientsocket, SEND.ToString + strSourcePhysicalPath + ">" + blnExport.ToString)
                            Exit While
                        ElseIf Smstype = FILENOTEFOUND Then
                            ' The not-found code shows the A65 message and returns before any
                            ' destination file is created.
                            XtraMessageBox.Show(Message("A65"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    Else
                        ' A zero-byte receive means the server closed the connection.
                        Return False
                    End If
                End While

                'Write the file to the FileStream
                fileBytes = New Byte(4095) {}
                Dim k As Long = 0
                ' Each chunk is answered with the regular code before the next receive, so the
                ' server gets an acknowledgement for every chunk.
                While lngReclen < lngAvailiable
                    Try
                        Dim rc As Integer
                        rc = clientsocket.Receive(fileBytes, fileBytes.Length, 0)
                        ' A closed connection mid-transfer returns False; the partly written file
                        ' stays on disk and is closed by Finally.
                        If rc = 0 Then Return False
                        tempFileStream.Write(fileBytes, 0, rc)
                        'Incrementing the Length
                        lngReclen = lngReclen + rc
                        'Sending a Message
                        SendMessage(clientsocket, REGULAR.ToString + "Bytes received properly")
                    Catch ex As Exception
                        If Show_Error Then
                            MsgBox(ex.ToString)
                        End If
                        ' Any read or write failure is reported to the server with the error code
                        ' before returning False.
                        SendMessage(clientsocket, ERRORINSOCKET.ToString + "Bytes trnsferring error in")
                        Return False
                    End Try
                End While

                'File Stream is closed
                tempFileStream.Close()

                Return True

            End If
            ' Reached only when the socket is not connected; the function then returns its default
            ' of False.
            Exit Function
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If
            ' An access-denied failure is recognised by its text and recorded in blnAccessPath.
            If InStr(ex.ToString, "Access to the path") Then
                blnAccessPath = False
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' Finally closes the stream on every exit; closing a stream a second time after the
            ' normal Close has no effect.
            If tempFileStream IsNot Nothing Then
                tempFileStream.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Does nothing and returns False if blnScoketSuccess is already False. Otherwise it waits for
    ''' the server's permission, streams the file in 4096-byte blocks, then reads one closing reply
    ''' whose content is not checked. A limit code shows the A99 message and returns False. A
    ''' receive code means the server needs nothing, so it returns True without sending.
    ''' </summary>
    Public Function uploadfile() As Boolean
        'To check the status of the Socket
        If blnScoketSuccess = False Then Exit Function
        Dim Sendpermit As Boolean = False
        Dim rlength As Integer = 0
        Dim filbytes() As Byte
        Dim lngsentlen As Long = 0
        Dim recPermition As String
        Dim srcfinfo As System.IO.FileInfo

        ' The length is read outside the Try, so a missing source file throws to the caller
        ' instead of being logged.
        srcfinfo = New System.IO.FileInfo(strSourcePhysicalPath)
        Dim lngFlength As Long = srcfinfo.Length

        filbytes = New Byte(4095) {}

        Try
            blnFlnComp = False

            While Sendpermit = False
                ' The inner loop keeps reading while more bytes are already waiting; the outer
                ' loop repeats until permission arrives.
                Do

                    rlength = clientsocket.Receive(filbytes, filbytes.Length, 0)
                    recPermition = System.Text.Encoding.ASCII.GetString(filbytes)

                    If rlength > 0 Then

                        Dim lonParseValue As String = ParseMessage(recPermition)

                        If lonParseValue = SEND.ToString Then
                            Sendpermit = True
                        End If

                        'Beg-Rev. No. AR-149 Limitation for Checkout,CheckIn and paste operations
                        If lonParseValue = LIMIT Then
                            XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                        'End. Rev. No. AR-149 Limitation for Checkout,CheckIn and paste operations

                        If lonParseValue = RECEIVE Then
                            ' The receive code finishes the upload as complete without sending any
                            ' bytes.
                            bollocked = False
                            Sendpermit = True
                            blnFlnComp = True
                            Return True
                        End If

                    Else
                        Return False
                    End If

                Loop While clientsocket.Available <> 0
            End While

            rlength = 0
            Dim myFileStrm As FileStream
            Dim buffer() As Byte
            myFileStrm = New FileStream(strSourcePhysicalPath, FileMode.Open, FileAccess.Read)
            buffer = New Byte(4095) {}

            Try
                ' Sends until the byte count reaches the length read before the transfer began.
                While lngsentlen < lngFlength
                    'Reading the File from the FileStream
                    rlength = myFileStrm.Read(buffer, 0, buffer.Length)
                    'sending the file buffer to the socket
                    clientsocket.Send(buffer, rlength, 0)
                    'incrimenting the length
                    lngsentlen = lngsentlen + rlength
                End While
            Finally
                'To clost the file stream
                myFileStrm.Close()
            End Try

            'Retruning Message
            clientsocket.Receive(filbytes, filbytes.Length, 0)

            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            ' Marking the upload finished on failure lets code waiting on blnFlnComp stop.
            blnFlnComp = True
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If
            ' Error number 57 is handled separately: it restores blnScoketSuccess to True, shows
            ' the A175 message and skips the generic error box.
            If Err.Number = 57 Then
                blnScoketSuccess = True
                XtraMessageBox.Show(objMain, Message("A175"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Return False

        Finally

        End Try
    End Function


    'Display the strFileList contents in search results
    Public Function SearchFiles() As String()
        'Beg-rev. Advance Search-Rev.No:AR-85/17-10-2005
        Dim intlen As Integer
        'End-rev. Advance Search-Rev.No:AR-85
        Dim rblength As Integer
        ' A VB upper bound of 256 gives a 257-byte buffer for the header message.
        Dim buffer() As Byte = New Byte(256) {}
        'avoid search process interrupt on sending search results
        Dim blnStop As Boolean
        Dim lonTotalFile As Long
        Dim lonCurrentFile As Long
        Dim strFileNames(0) As String

        ' Like the other methods that return early, this returns Nothing when blnScoketSuccess is
        ' False.
        If blnScoketSuccess = False Then Exit Function

        rblength = clientsocket.Receive(buffer, buffer.Length, 0)
        Dim lngReturnFileNumber As String = System.Text.Encoding.ASCII.GetString(buffer)
        Try
            While blnStop = False
                If rblength > 0 Then
                    Dim Smstype As String = ParseMessage(lngReturnFileNumber)
                    ' The header phase reads until a "RET5" message carrying the total number of
                    ' results, then acknowledges it. The not-found code or a closed connection
                    ' returns Nothing.
                    If Smstype = "RET5" Then
                        Dim lngstrtemp As String
                        ' Skips the four-character code and one separator character before the
                        ' count.
                        lngstrtemp = lngReturnFileNumber.Substring(5)
                        lngstrtemp = lngstrtemp.Trim
                        lonTotalFile = Long.Parse(lngstrtemp)
                        blnStop = True
                        SendMessage(clientsocket, RECEIVE + " File!!")
                    ElseIf Smstype = FILENOTEFOUND Then
                        Exit Function
                    Else
                        ' Later reads decode only the bytes received, unlike the first read, which
                        ' decodes the whole buffer.
                        rblength = clientsocket.Receive(buffer, buffer.Length, 0)
                        lngReturnFileNumber = System.Text.Encoding.ASCII.GetString(buffer, 0, rblength)
                    End If
                Else
                    Exit Function
                End If
            End While
            blnStop = False
            Dim filBytes() As Byte = New Byte(4095) {}
            While blnStop = False
                Try
                    Dim lonSpaceIndex As Long = 0

                    ReDim strFileNames(0)

                    'image files received by the while loop
                    While lonCurrentFile < lonTotalFile
                        rblength = clientsocket.Receive(filBytes, filBytes.Length, 0)
                        If rblength > 0 Then
                            ' The array grows by doubling, capped at the total. For 10 results the
                            ' upper bound goes from 0 to 2, then 6, then 10, because the resize
                            ' happens when the next index would reach the current length.
                            If lonCurrentFile + 1 >= strFileNames.Length Then
                                ReDim Preserve strFileNames(Math.Min(lonTotalFile, CLng(strFileNames.Length) * 2))
                            End If
                            ' Each non-empty receive is stored as one whole name, decoded as
                            ' UTF-8.
                            strFileNames(lonCurrentFile) = System.Text.Encoding.UTF8.GetString(filBytes, 0, rblength)
                            lonCurrentFile = lonCurrentFile + 1
                        End If
                        ' blnSearchThread being True stops the transfer: the stop code is sent
                        ' instead of the acknowledgement, and the names received so far are
                        ' returned.
                        If blnSearchThread = False Then
                            SendMessage(clientsocket, RECEIVE + " File!!")
                        Else
                            SendMessage(clientsocket, STOPSENDING + "Search Process stop")
                            Exit While
                        End If
                    End While
                    ' The upper bound is set to the count received, so for 10 names the returned
                    ' array has 11 slots and the last one is Nothing.
                    ReDim Preserve strFileNames(Math.Min(lonCurrentFile, lonTotalFile))
                    blnStop = True
                    bollocked = False

                    Return strFileNames

                Catch ex As Exception
                    ' A failure while collecting names sets blnScoketSuccess False and shows the
                    ' exception text.
                    blnScoketSuccess = False
                    MessageBox.Show("A Exception occured in file transfer" + ex.ToString)
                End Try

            End While


        Catch ex As Exception
            WriteLog(ex.ToString)
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Function


    ''' <summary>
    ''' Receives straight into the caller's buffer and returns the byte count. Any exception calls
    ''' connectionLost without checking the message text, and the function then returns 0.
    ''' </summary>
    Function RecMsg(ByRef rec() As Byte) As Integer
        Try
            RecMsg = clientsocket.Receive(rec, rec.Length, 0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            connectionLost(False, False)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    'Avoid communication pauses when multi-threading
    Public Function RecevieMessage() As Boolean
        ' Waits for the server's verdict. The receive code returns True. The error code and the
        ' limit code return False, and the limit code also shows the A99 message. Any other code
        ' is skipped by calling this method again, so each unrelated message adds one level of
        ' recursion. A zero-byte receive returns False.
        Dim rblength As Integer
        Dim buffer() As Byte = New Byte(512) {}
        Dim filBytes() As Byte

        Try
            rblength = clientsocket.Receive(buffer, buffer.Length, 0)
            Dim lngReturnFileNumber As String = System.Text.Encoding.ASCII.GetString(buffer)
            ' Removes the NUL padding left by decoding the whole 513-byte buffer.
            lngReturnFileNumber = lngReturnFileNumber.Trim(ChrW(0))
            If rblength > 0 Then
                Dim lonParseValue As String = ParseMessage(lngReturnFileNumber)
                If lonParseValue = RECEIVE Then
                    Return True
                ElseIf lonParseValue = ERRORINSOCKET Then
                    Return False
                    'Limitation for Checkout,Check-In and paste operations
                ElseIf lonParseValue = LIMIT Then
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                Else
                    Return RecevieMessage()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then

                connectionLost(False, False)
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Function


    ''' <summary>
    ''' Forces blnScoketSuccess to True so the quit message is sent even after an earlier failure,
    ''' then closes the socket; a Nothing socket is skipped.
    ''' </summary>
    Public Sub SocketClose()
        Try
            blnScoketSuccess = True
            'To close the socket connection
            If Not clientsocket Is Nothing Then
                'Sending the Message to the server for the close of the connection
                SendMessage(clientsocket, QUIT.ToString + " Quit")
                'To close the Client Socket
                clientsocket.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                'Call Logout from application
                connectionLost(False, False)
            End If
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
