' Watches a folder for new PDF files and uses a dialog to ask the user whether to import each one,
' deleting the source file afterwards. The Created handler validates the file and skips duplicates
' and empty files. On OK it adds a DropFileList entry to a shared queue, and on any other result
' it deletes the file at once. Turning EnableRaisingEvents on starts a background thread that
' drains that queue by deleting each queued file, and turning it off stops the thread. The queue
' is an ArrayList guarded by SyncLock on itself and shared by the event handler and the background
' thread.
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports MelranexBL
Imports DVCommon
Public Class clsPDFPrintWatcher

    Inherits FileSystemWatcher
    ''' <summary>
    ''' Background thread that runs WatchForCompletedFiles; a new one is created each time raising
    ''' events is enabled.
    ''' </summary>
    Private Watcherthread As Thread
    ''' <summary>
    ''' Loop flag for the background thread; it is cleared when raising events is disabled.
    ''' </summary>
    Dim RunWatcher As Boolean = False
    ''' <summary>
    ''' Number of failures DeleteFile allows before giving up; because the counter starts at zero,
    ''' this gives 11 delete attempts.
    ''' </summary>
    Const tryCountLimit As Int16 = 10

    Private frmImport As ZenriMex.frmAddFileFolder
    Private objDropFile As DropFileList
    ''' <summary>
    ''' Queue of DropFileList entries that the user accepted and that are waiting to be deleted;
    ''' always lock on it when reading or changing it.
    ''' </summary>
    Private htDropFileList As New ArrayList()
    ''' <summary>
    ''' Path of the file whose dialog is currently open, used to ignore repeated Created events for
    ''' that file; it is reset to empty after the dialog closes.
    ''' </summary>
    Private LastCreatedFile As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Path As String)
        MyBase.New(Path)
    End Sub
    Public Sub New(ByVal Path As String, ByVal Filter As String)
        MyBase.New(Path, Filter)
    End Sub
    Public Shadows Property EnableRaisingEvents() As Boolean
        Get
            Return MyBase.EnableRaisingEvents
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                ' The next assignment replaces this value, so the filter ends up as
                ' PDFPrintwatchfolder's NotifyFilter combined with FileName, Attributes,
                ' CreationTime and LastWrite.
                Me.NotifyFilter = IO.NotifyFilters.DirectoryName
                Me.NotifyFilter = PDFPrintwatchfolder.NotifyFilter Or System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.Attributes Or System.IO.NotifyFilters.CreationTime Or System.IO.NotifyFilters.LastWrite
                RunWatcher = True
                ' The queue-draining thread starts before events are enabled; because it is a
                ' background thread, it does not keep the process alive.
                Watcherthread = New Thread(AddressOf WatchForCompletedFiles)
                Watcherthread.IsBackground = True
                Watcherthread.Start()
            Else
                RunWatcher = False
                Watcherthread.Abort()
            End If
            MyBase.EnableRaisingEvents = Value
        End Set
    End Property
    Public ReadOnly Property FileInQueue() As FileSystemEventArgs()
        Get
            Try
                ' An upper bound of Count - 1 gives a zero-length array when the queue is empty;
                ' any failure while copying returns Nothing instead.
                Dim tmpArr(htDropFileList.Count - 1) As FileSystemEventArgs
                htDropFileList.CopyTo(tmpArr)
                Return tmpArr

            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private Sub ExtendedFileSystemWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Me.Changed
        ' Changed Event : Occurs when one or more of the specified files is modified (ie new file/ modified date changed /changed attributes)

    End Sub

    Private Sub ExtendedFileSystemWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Me.Created
        Try
            ' Waits a second so the writer can finish creating the file before it is checked and
            ' measured.
            Thread.Sleep(1000)

            SyncLock htDropFileList
                ' A path that is already queued for deletion is ignored; leaving the loop here
                ' also releases the lock.
                For Each dropfile As DropFileList In htDropFileList

                    If dropfile.SourceFilePath = e.FullPath Then
                        ' file already in queue.
                        Exit Sub
                    End If
                Next
            End SyncLock


            If Me.isValidFile(e.FullPath) Then
                Dim fl As New FileInfo(e.FullPath)
                Dim fz As Long
                Try
                    ' If the length cannot be read, the event is dropped without further action.
                    fz = fl.Length
                Catch ex As Exception
                    Exit Sub
                Finally
                    fl = Nothing
                End Try

                '' Check file path is same as LastCreatedFile, else watcher is copying file twice
                If (e.FullPath = LastCreatedFile) Then
                    Exit Sub
                End If

                ' Empty files are deleted rather than offered for import.
                If (fz = 0) Then
                    ''----To make sure that directory listing is updates
                    If (System.IO.File.Exists(e.FullPath)) Then
                        My.Computer.FileSystem.DeleteFile(e.FullPath)
                        Application.DoEvents()
                    End If
                    Exit Sub
                End If

                ' Recorded before the dialog opens, so that Created events for the same path
                ' raised while it is open exit early.
                LastCreatedFile = e.FullPath

                frmImport = New ZenriMex.frmAddFileFolder(frmAddFileFolder.ImportFrom.PDFPrinter, e.FullPath)
                frmImport.ShowInTaskbar = True
                frmImport.chkImportDelete.Visible = False
                frmImport.btnAdd.Visible = False
                frmImport.btnRemove.Visible = False
                Application.DoEvents()
                frmImport.TopMost = True
                Application.DoEvents()

                Select Case (frmImport.ShowDialog())
                    Case DialogResult.OK
                        objDropFile = New DropFileList()
                        objDropFile.SourceFilePath = e.FullPath
                        objDropFile.SourceFileName = e.Name
                        objDropFile.FileSize = fz
                        ' The dialog's filePath holds the location at index 0 and the file ID at
                        ' index 1.
                        objDropFile.DVFileID = frmImport.filePath(1)
                        objDropFile.DVLocation = frmImport.filePath(0)
                        SyncLock htDropFileList
                            htDropFileList.Add(objDropFile)
                        End SyncLock


                    Case Else
                        ' Any result other than OK discards the file straight away instead of
                        ' queuing it.
                        Me.DeleteFile(e.FullPath)
                        Application.DoEvents()
                End Select
                frmImport.Dispose()
                LastCreatedFile = ""
                ' After the dialog closes, whatever its result, the TempWCD folder under the
                ' user's configured temp directory is removed.
                SHFileOperation.DeletePermanentNomessage(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.TempDirectory, Nothing) & "Melranex\TempWCD")
            End If
        Catch ex As Exception
            ' Errors are always logged, and are shown in a message box only when show_error is
            ' set.
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for names whose extension starts with ".PDF" in any case and whose file
    ''' name does not start with "~", and it rejects some exact attribute values; any exception
    ''' returns False.
    ''' </summary>
    Private Function isValidFile(ByVal FullPath As String) As Boolean
        Try
            Dim SourceFi As New FileInfo(FullPath)
            If (IO.Path.GetExtension(FullPath).ToString().ToUpper(Cl_En).StartsWith(".PDF") = False) Then
                Return False
            End If

            ' Attributes are compared for equality rather than tested bit by bit, so a file that
            ' is only Hidden is rejected, but one that is Hidden and Archive passes this check.
            If SourceFi.Attributes = FileAttributes.Temporary Or SourceFi.Attributes = FileAttributes.Hidden Then
                Return False
            End If
            If SourceFi.Attributes = (FileAttributes.Directory Or FileAttributes.NotContentIndexed) Or SourceFi.Attributes = FileAttributes.Directory Then
                Return False
            End If
            If SourceFi.Attributes = CType(-1, FileAttributes) Or SourceFi.Attributes = (FileAttributes.Hidden Or FileAttributes.NotContentIndexed Or FileAttributes.Archive) Then
                Return False
            End If
            If IO.Path.GetExtension(FullPath).StartsWith(".~") Then
                Return False
            End If
            ' Rejects names such as "~report.pdf".
            If IO.Path.GetFileName(FullPath).StartsWith("~") Then
                Return False
            End If
            If IO.Path.GetExtension(FullPath).ToUpper(Cl_En) = ".TMP" Then
                Return False
            End If
            If IO.Path.GetExtension(FullPath).StartsWith("._") Then
                Return False
            End If
            If IO.Path.GetExtension(FullPath) = "" Then


                If (SourceFi.Length = 0) Then
                    Return False
                End If

                Return True
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' While RunWatcher is True, polls every 200 ms, deleting every queued file and removing its
    ''' entry.
    ''' </summary>
    Private Sub WatchForCompletedFiles()
        While RunWatcher

            Dim dropfile As DropFileList
            If htDropFileList.Count > 0 Then

                ' Walks the queue from the end so that RemoveAt does not shift the indices still
                ' to be visited. The lock is held only for each read and each removal, so the
                ' Created handler can append entries in between.
                For i As Integer = htDropFileList.Count - 1 To 0 Step -1
                    SyncLock htDropFileList
                        dropfile = htDropFileList.Item(i)
                    End SyncLock
                    Thread.Sleep(1000) 'added to prevent the some type of error "file already in use"
                    Me.DeleteFile(dropfile.SourceFilePath)
                    SyncLock htDropFileList
                        ' The entry is removed even if DeleteFile gave up after its retries.
                        htDropFileList.RemoveAt(i)
                    End SyncLock
                Next
            End If
            Thread.Sleep(200)
            Application.DoEvents()
        End While
    End Sub
    ''' <summary>
    ''' Retries a failed delete after a 500 ms pause. After 11 failed attempts, about 5.5 s of
    ''' waiting in all, it logs the last error and shows it if show_error is set; no exception
    ''' reaches the caller.
    ''' </summary>
    Private Sub DeleteFile(ByVal strpath As String)
        Dim tryCount As Int16 = 0
RETRY:
        Try
            Application.DoEvents()
            My.Computer.FileSystem.DeleteFile(strpath)
            Application.DoEvents()

        Catch ex As Exception
            tryCount += 1
            Thread.Sleep(500)
            If tryCount <= tryCountLimit Then
                GoTo RETRY
            Else
                WriteLog(ex.ToString())
                If show_error = True Then MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
