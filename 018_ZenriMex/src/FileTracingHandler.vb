' Starts a helper monitor process for this session, connects to it over a local named pipe and
' turns the file-details lines it sends into work items for one background worker. SendCommand
' with START opens the pipe and sends the user's SID and the check-out path, with a mapped drive
' letter swapped for its UNC root. It then launches the helper, the worker and a listener thread.
' The listener parses each line, and QueueFileEvent drops a path already queued or in progress, so
' a file is handled once at a time. On disconnect the listener warns the user and retries until it
' reconnects and resends START and the path; pipeLock guards the pipe and writer swaps.
#Region "Imports Declaration"

Imports System.Collections.Concurrent
Imports System.IO
Imports System.IO.Pipes
Imports System.Threading
Imports DVCommon
Imports DevExpress.XtraEditors
#End Region

#Region "Class FileTracingHandler"
''' <summary>
''' Starts the dvCIHelper monitor process, talks to it over the "MelranexPipe" named pipe and hands
''' each reported file to one background worker, one file at a time.
''' </summary>
Public Class FileTracingHandler

#Region "Variable Declaration"

    ' Public Variable
    Public liteDB As LiteDBOperation
    ''' <summary>
    ''' Check-out path as last sent to the helper: no trailing backslash and, for a network drive,
    ''' the drive letter replaced by its UNC root.
    ''' </summary>
    Public checkOutPath As String = ""

    ' Private Variable
    Private pipeClient As NamedPipeClientStream
    Private messageReader As StreamReader
    Private messageWriter As StreamWriter
    ''' <summary>
    ''' SID of the Windows user running this process, sent in the START line on every new
    ''' connection.
    ''' </summary>
    Private SID As String
    ''' <summary>
    ''' -1 means no helper process is known; StopMonitoring acts only when this is positive.
    ''' </summary>
    Private monitorProcessId As Integer = -1
    Private _singleInstanceMutex As Mutex
    ''' <summary>
    ''' True only while this instance created the mutex, so StopMonitoring releases it only then;
    ''' releasing a mutex that isn't owned throws.
    ''' </summary>
    Private _ownsMutex As Boolean
    ''' <summary>
    ''' Serializes use of the pipe and writer between SendCommand callers and the listener's
    ''' reconnect step.
    ''' </summary>
    Private ReadOnly pipeLock As New Object
#End Region

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        ' Both steps share one Try, so a failure reading the SID also leaves liteDB unset; the
        ' error is only logged.
        Try
            SID = System.Security.Principal.WindowsIdentity.GetCurrent.User.Value
            liteDB = New LiteDBOperation
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Queue with no bound; no CompleteAdding is called in this class, so the worker's consuming
    ''' loop does not end.
    ''' </summary>
    Private ReadOnly fileEventQueue As New BlockingCollection(Of FileEventWorkItem)(New ConcurrentQueue(Of FileEventWorkItem))
    ''' <summary>
    ''' Paths queued or being handled, compared case-insensitively so C:\A.txt and c:\a.txt count as
    ''' one; only the keys matter.
    ''' </summary>
    Private ReadOnly queuedOrProcessingFiles As New ConcurrentDictionary(Of String, Byte)(StringComparer.OrdinalIgnoreCase)
    Private fileEventWorkerThread As Thread

    Private Class FileEventWorkItem
        Public Property FilePath As String
        Public Property ProcessID As Integer
    End Class

#Region "file tracking functions"
    ''' <summary>
    ''' Send command to monitor App for file tracking
    ''' </summary>
    Public Sub SendCommand(command As String)
        Try
            ' Session id of this process, appended to every CHECKOUTPATH line.
            Dim sessionID As Integer = System.Diagnostics.Process.GetCurrentProcess.SessionId
            checkOutPath = GetCheckOutPathValue()
            ' The trailing backslash is removed first, e.g. Z:\Work\ becomes Z:\Work.
            If checkOutPath.EndsWith("\") Then
                checkOutPath = checkOutPath.Substring(0, checkOutPath.Length - 1)
            End If
            ' A non-UNC path is treated as a drive path: if Z: is a mapped network drive and
            ' GetUNCPath returns \\server\share, Z:\Work becomes \\server\share\Work.
            If Not checkOutPath.StartsWith("\\") Then
                Dim drv = New IO.DriveInfo(checkOutPath.Substring(0, 2))
                If drv.DriveType = IO.DriveType.Network Then
                    Dim _netRootPath As String = GetUNCPath(checkOutPath.Substring(0, 2))
                    checkOutPath = checkOutPath.Replace(checkOutPath.Substring(0, 2), _netRootPath)
                End If
            End If
            SyncLock pipeLock
            ' Matching is case-insensitive by prefix. START opens a new connection (5-second
            ' timeout) and sends START, then the path; CHECKOUTPATH and STOP reuse the existing
            ' writer, so they need an earlier successful START.
            If command.ToUpper.StartsWith("START") Then
                pipeClient = New NamedPipeClientStream(".", "MelranexPipe", PipeDirection.InOut, PipeOptions.Asynchronous)
                pipeClient.Connect(5000)
                messageWriter = New StreamWriter(pipeClient, System.Text.Encoding.UTF8) With {.AutoFlush = True}
                messageWriter.WriteLine($"START|{SID}")
                ' WaitForPipeDrain blocks until the server has read the bytes written, so the path
                ' line is sent only after the START line is consumed.
                pipeClient.WaitForPipeDrain()
                messageWriter.WriteLine($"CHECKOUTPATH|{checkOutPath}|{sessionID}")
                pipeClient.WaitForPipeDrain()
            ElseIf command.ToUpper.StartsWith("CHECKOUTPATH") Then
                messageWriter.WriteLine($"CHECKOUTPATH|{checkOutPath}|{sessionID}")
                pipeClient.WaitForPipeDrain()
            ElseIf command.ToUpper.StartsWith("STOP") Then
                messageWriter.WriteLine("STOP")
            End If
            End SyncLock
        Catch ex As Exception
            WriteLog("Command Name: " & command & " Error: " & ex.Message)
            WriteLogError(LogLocation.Client, ex)
        Finally
            ' This runs in Finally, so even if connecting fails, a START still launches the
            ' helper, the worker and a new listener; a listener that finds the pipe disconnected
            ' goes straight to its reconnect loop.
            If command.ToUpper.StartsWith("START") Then
                StartMonitorApp()
                StartFileEventWorker()
                Dim monitorThread = New Thread(New ThreadStart(AddressOf ListenForEvents))
                monitorThread.SetApartmentState(ApartmentState.STA)
                ' Background thread, so it does not keep the process alive on exit.
                monitorThread.IsBackground = True
                monitorThread.Start()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Restart monitor App
    ''' </summary>
    Public Sub RestartMonitorApp()
        Try
            ' Stops the tracked helper, waits half a second, then starts another. The pipe and
            ' listener are left as they are, so the listener's reconnect loop must reach the new
            ' helper's pipe.
            WaitCursor()
            StopMonitoring()
            Thread.Sleep(500)
            StartMonitorApp()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' Start monitor app 
    ''' </summary>
    Private Sub StartMonitorApp()
        Try
            Dim createdNew As Boolean
            ' A Local mutex covers only this session. If it already existed, the running
            ' dvCIHelper in this session is looked up, and one is started only if none is found.
            _singleInstanceMutex = New Mutex(True, "Local\" & "dvCIHelper", createdNew)
            ' Ownership is recorded only when this call created the mutex, since initiallyOwned
            ' takes effect only then.
            If createdNew Then _ownsMutex = True
            If createdNew = False Then
                monitorProcessId = -1
                ' Looks for a running helper in this session; the last match wins, and every
                ' Process object is disposed whether or not it matches.
                For Each monitorProcess In Process.GetProcessesByName("dvCIHelper")
                    Try
                        Try
                            If monitorProcess.SessionId = Process.GetCurrentProcess.SessionId Then
                                monitorProcessId = monitorProcess.Id
                            End If
                        Catch ex As Exception
                            WriteLogError(LogLocation.Client, ex)
                        End Try
                    Finally
                        monitorProcess.Dispose()
                    End Try
                Next
            End If
            ' A helper is started if this call created the mutex or none runs in this session,
            ' with START, the user id and this process's id as quoted arguments; only its id is
            ' kept.
            If createdNew OrElse monitorProcessId = -1 Then
                Dim monitor = Process.Start(New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dvCIHelper.exe")) With {.Arguments = String.Format("""{0}"" ""{1}"" ""{2}""", "START", strUserId, Process.GetCurrentProcess().Id)})
                monitorProcessId = monitor.Id
                monitor.Dispose()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub


    Public Sub StopMonitoring()
        Try
            ' Asks the helper to close through its main window, waits 3 seconds, then kills it.
            ' GetProcessById throws if the process is gone, so the Catch is reached with the id
            ' and mutex left unchanged.
            If monitorProcessId > 0 Then
                Dim monitor = Process.GetProcessById(monitorProcessId)
                If monitor.HasExited = False Then
                    monitor.CloseMainWindow()
                    If monitor.WaitForExit(3000) = False Then
                        monitor.Kill()
                    End If
                End If
                monitor.Dispose()
                monitorProcessId = -1
                ' The mutex is released only if owned, then disposed, so the next StartMonitorApp
                ' creates it again.
                If IsNothing(_singleInstanceMutex) = False Then
                    If _ownsMutex Then
                        _singleInstanceMutex.ReleaseMutex()
                        _ownsMutex = False
                    End If
                    _singleInstanceMutex.Dispose()
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub StartFileEventWorker()
        ' At most one live worker, so repeated START commands do not add parallel workers and
        ' files stay one at a time.
        If fileEventWorkerThread IsNot Nothing AndAlso fileEventWorkerThread.IsAlive Then
            Return
        End If
        fileEventWorkerThread = New Thread(AddressOf ProcessFileEventQueue)
        fileEventWorkerThread.IsBackground = True
        fileEventWorkerThread.Start()
    End Sub

    Private Sub QueueFileEvent(filePath As String, processID As Integer)
        ' TryAdd fails for a path already queued or in progress, so a burst of events for one file
        ' gives one work item; a later event is accepted once the worker removes the path.
        If Not queuedOrProcessingFiles.TryAdd(filePath, 0) Then
            Return
        End If

        Try
            fileEventQueue.Add(New FileEventWorkItem With {
                .FilePath = filePath,
                .ProcessID = processID})
        Catch ex As Exception
            ' If Add throws, the path is removed so later events for it are not ignored; the error
            ' is rethrown to the listener's Catch.
            Dim removed As Byte
            queuedOrProcessingFiles.TryRemove(filePath, removed)
            Throw
        End Try
    End Sub

    Private Sub ProcessFileEventQueue()
        ' Blocks for items and handles them in arrival order with a new handler each. The path is
        ' cleared in Finally, whether handling succeeded or failed, so the file can be queued
        ' again.
        For Each workItem In fileEventQueue.GetConsumingEnumerable()
            Try
                Dim handler As New clsHandleFileEvent()
                handler.HandleFileEvent(workItem.FilePath, workItem.ProcessID)
            Catch ex As Exception
                WriteLogError(LogLocation.Client, ex)
            Finally
                Dim removed As Byte
                queuedOrProcessingFiles.TryRemove(workItem.FilePath, removed)
            End Try
        Next
    End Sub

    Private Sub ListenForEvents()
        Do
            ' Only lines starting with FILEDETAILS, in any case, are used;
            ' FILEDETAILS|C:\a.docx|1234 queues C:\a.docx for process 1234. A malformed line
            ' throws while parsing, is logged, and reading continues.
            Do While pipeClient.IsConnected
                Try
                    ' The reader is created on first use and replaced on reconnect.
                    If messageReader Is Nothing Then messageReader = New StreamReader(pipeClient)
                    If messageReader IsNot Nothing AndAlso pipeClient.IsConnected Then
                        Dim receivedMessage = messageReader.ReadLine()
                        If receivedMessage IsNot Nothing AndAlso receivedMessage.ToUpper.StartsWith("FILEDETAILS") Then
                            Dim messageParts = receivedMessage.Split("|")
                            Dim filePath = messageParts(1)
                            Dim processID As Integer = Convert.ToInt32(messageParts(2))
                            'Handle event
                            QueueFileEvent(filePath, processID)
                        End If
                    End If
                Catch ex As Exception
                    WriteLogError(LogLocation.Client, ex)
                End Try
            Loop

            ' After a disconnect the user is warned once, then connection is retried with a
            ' 3-second timeout until it succeeds.
            XtraMessageBox.Show(Message("FM1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Do While pipeClient.IsConnected = False
                Dim newPipeClient = New NamedPipeClientStream(".", "MelranexPipe", PipeDirection.InOut, PipeOptions.Asynchronous)
                Try
                    newPipeClient.Connect(3000)
                    If newPipeClient.IsConnected = True Then
                        ' Under the lock, the old pipe is replaced, the reader and writer are
                        ' rebuilt, START is resent, and SendCommand rereads and resends the
                        ' check-out path; SyncLock is reentrant, so its nested lock does not
                        ' block.
                        SyncLock pipeLock
                            pipeClient.Dispose()
                            pipeClient = newPipeClient
                            messageReader = New StreamReader(pipeClient)
                            messageWriter = New StreamWriter(pipeClient) With {.AutoFlush = True}
                            messageWriter.WriteLine($"START|{SID}")
                            SendCommand("CHECKOUTPATH")
                        End SyncLock
                    End If
                Catch ex As Exception
                    ' A failed attempt disposes only the new client, never the active one; errors
                    ' are logged only when tracing is on.
                    If newPipeClient IsNot pipeClient Then newPipeClient.Dispose()
                    If blnTraceOn Then
                        WriteLog(ex.ToString())
                    End If
                End Try
            Loop
        Loop
    End Sub

#End Region
End Class
#End Region
