' Runs as a Windows service that keeps a Lucene full-text index in step with a Firebird document
' database and, within a page allowance, OCRs PDF and TIFF documents. OnStart reads the storage
' root and database password from the registry, opens the database helper and sets up the EZTwain
' OCR engine. A worker thread then reads the CPU id and the OCR registration and starts a
' 30-second timer. On each tick, when the machine looks idle and no pass is running, StartInexing
' handles up to 25 rows each of OCR requests, folders, files, file versions and index deletions,
' calling CreateIndexing and addOfficeDocument for each row and marking it done. These calls share
' state through fields: the current reader row dtRead, the extension strExt, the folder and
' version flags and the open IndexWriter.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.ServiceProcess
Imports System.Threading
Imports System.Data.OleDb
Imports Lucene.Net.Analysis
Imports Lucene.Net.Analysis.Standard
Imports Lucene.Net.Documents
Imports Lucene.Net.Index
Imports Lucene.Net.QueryParsers
Imports Lucene.Net.Search
Imports Lucene.Net.Store
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports Index_Filter
Imports FirebirdSql.Data.FirebirdClient
Imports DBOperation
Imports System.Management
Imports System.Windows.Forms
Imports System.Security.Cryptography

Public Class ValreZa
    Inherits System.ServiceProcess.ServiceBase

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'UserService overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Public Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase
        ' The process hosts this single service; Run blocks until the service control manager
        ' stops it.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New ValreZa}
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    Public strVersionNote As String
    Public intAction As Short

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ServiceName = "IndexingService"
    End Sub

#End Region

    ''' <summary>
    ''' Reader over the current batch query in StartInexing; addOfficeDocument reads OWNERID,
    ''' FILENAME and VERSIONNOTE from its current row, so documents can only be added while a batch
    ''' loop is positioned on the matching row.
    ''' </summary>
    Private dtRead As FirebirdSql.Data.FirebirdClient.FbDataReader
    ''' <summary>
    ''' Opened anew by each CreateIndexing call and closed either there or in addOfficeDocument
    ''' after the add; StartInexing opens its own writer for the final Optimize.
    ''' </summary>
    Private writer As Lucene.Net.Index.IndexWriter
    Private myobj As New Index_Filter.Parser()
    ''' <summary>
    ''' Extension of the row being processed, dot included (e.g. ".pdf"); StartInexing sets it
    ''' before OCR_File, CreateIndexing and addOfficeDocument read it.
    ''' </summary>
    Private strExt As String
    ''' <summary>
    ''' True only during the file-version stage; addOfficeDocument then writes VERSIONFILE "1",
    ''' otherwise "0".
    ''' </summary>
    Private blnFileVersion As Boolean
    Private currentSearch As BooleanQuery = New BooleanQuery
    ''' <summary>
    ''' Lucene index folder: DocsLocation from the registry plus "Idx Data".
    ''' </summary>
    Private strIdxPath As String
    Private VarExt(4) As String
    ''' <summary>
    ''' Root of the physical documents (DocsLocation plus Docs\), which OCR_File puts in front of a
    ''' row's relative path.
    ''' </summary>
    Private strPhysicalLoc As String
    Private strMode As String
    ''' <summary>
    ''' Set for the whole of a StartInexing pass, so a tick that arrives while a pass is still
    ''' running skips instead of starting a second one.
    ''' </summary>
    Private blnIndexingIsRunning As Boolean
    ''' <summary>
    ''' True only during the folder stage; addOfficeDocument then writes an empty VERSIONNOTE
    ''' instead of reading that column.
    ''' </summary>
    Private blnIndexFolder As Boolean
    ''' <summary>
    ''' The database server: the server programs' Server setting where it is set, else this
    ''' machine's host name.
    ''' </summary>
    Private strServerName As String = If(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server")?.GetValue("Server"), System.Net.Dns.GetHostName)
    Dim connectionString As String
    Public objDB As DBOperation.clsDBOperation
    ''' <summary>
    ''' Fires tmrIndex_TimerCallBack; created by initilizeThread, stopped and disposed in OnStop.
    ''' </summary>
    Dim timerIndex As System.Threading.Timer
    ''' <summary>
    ''' Parameter names and values for a stored procedure call, rebuilt by GetPath on every call.
    ''' </summary>
    Public arrParam As ArrayList
    Public arrValue As ArrayList
    Public dbPwd As String
    ''' <summary>
    ''' Registry OCRPDF and OCRTIF settings, read at the start of each OCR stage; a True blnOCRTIF
    ''' stops addOfficeDocument from OCRing TIFF text.
    ''' </summary>
    Dim blnOCRPDF As Boolean
    Dim blnOCRTIF As Boolean
    ''' <summary>
    ''' Engine key handed to EZTwain before each OCR run.
    ''' </summary>
    Dim OCR_key As String
    ''' <summary>
    ''' ProcessorId of the first CPU; IsRegister uses it as the passphrase for decrypting the OCR
    ''' registration key, so it must be read first.
    ''' </summary>
    Dim cpuID As String
    Dim iniThread As Thread
    ''' <summary>
    ''' True once IsRegister accepts the OCR key; pages are then not counted and OCR is not capped.
    ''' </summary>
    Dim OCR_Register As Boolean
    ''' <summary>
    ''' Number of OCR pages used while unregistered. OCR runs only while it is below 100, so setting
    ''' it to 100 ends the allowance. It is stored encrypted as the registry value Opcnt.
    ''' </summary>
    Dim OCR_PageCount As Short

    ''' <summary>
    ''' Used by OptimizeMemory; passing -1 for both sizes asks Windows to trim the process's working
    ''' set.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SetProcessWorkingSetSize(ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    End Function

    Protected Overloads Overrides Sub OnStart(ByVal args() As String)
        Try
            ' Paths are joined by plain concatenation, so DocsLocation must end in a backslash:
            ' for D:\Store\ the documents sit under D:\Store\Docs\ and the index in D:\Store\Idx
            ' Data. An exception anywhere in OnStart is only logged, so the service still reports
            ' as started.
            strIdxPath = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DocsLocation")
            strPhysicalLoc = strIdxPath + "Docs\"
            strIdxPath = strIdxPath + "Idx Data"
            OCR_key = Decrypt("<ENCRYPTED_OCR_KEY>", "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
            dbPwd = DVCommon.ComFunctions.Decrypt(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("DBpwd"), "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
            ' Connects as SYSDBA to the server resolved in strServerName.
            connectionString = "Server=" + strServerName + ";Database=ZenriMex;User=SYSDBA;Password=" + dbPwd
            objDB = New DBOperation.clsDBOperation(connectionString)
            EZTwain.SetAppTitle("Melranex")
            EZTwain.SetApplicationKey(-302334583)
            EZTwain.SetLogFolder(Application.StartupPath)
            EZTwain.LogFile(1)
            EZTwain.SuppressErrorMessages(True)
            ' OCR engine 1 is selected only when both the EZTwain OCR support and that engine are
            ' present; otherwise no engine is chosen here.
            Dim blncheckOCR As Boolean = EZTwain.OCR_IsAvailable
            If blncheckOCR = True Then
                Dim blnOCR As Boolean = EZTwain.OCR_IsEngineAvailable(1)
                If blnOCR Then
                    EZTwain.OCR_SelectEngine(1)
                End If
            End If
            ' WMI queries and registry checks run on their own thread so that OnStart returns
            ' quickly to the service control manager. The timer, and so all indexing, exists only
            ' after that thread finishes.
            iniThread = New Thread(AddressOf initilizeThread)
            iniThread.Start()

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    Protected Overrides Sub OnStop()
        Try
            ' Change(-1, -1) stops further ticks before disposal. If initilizeThread never created
            ' the timer, the exception is ignored and shutdown carries on.
            timerIndex.Change(-1, -1)
            timerIndex.Dispose()
        Catch ex As Exception
        Finally
            ' While unregistered, the page count is saved encrypted so the allowance carries
            ' across restarts; IsRegister reads it back from Opcnt.
            If Not OCR_Register Then
                Dim key As String = Encrypt(OCR_PageCount.ToString, "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("Opcnt", key)
            End If
            Try
                objDB.closeConnection()
                objDB.Dispose()
            Catch ex As Exception
                WriteLog(ex.ToString)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: cpuID must be set before IsRegister, which decrypts the key with it, and the
    ''' timer starts only once registration is known. A due time of 0 makes the first tick run at
    ''' once, then every 30,000 ms.
    ''' </summary>
    Public Sub initilizeThread()
        Try
            cpuID = GetCpuid()
            OCR_Register = IsRegister()
            timerIndex = New System.Threading.Timer(New TimerCallback(AddressOf tmrIndex_TimerCallBack), Nothing, 0, 30000)

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread; the connection opened here is closed at the end of
    ''' StartInexing.
    ''' </summary>
    Private Sub tmrIndex_TimerCallBack(ByVal state As Object)
        Try
            ' A pass starts only when the system Idle process uses under 30 KB, for example
            ' 28672 bytes / 1024 = 28. A system without an "Idle" process counts as idle.
            Dim p As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName("Idle")
            Dim k As Double = If(p.Length > 0, p(0).WorkingSet / 1024, 0)
            If k < 30 Then
                If Not blnIndexingIsRunning Then
                    objDB.OpenConnection()
                    StartInexing()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Queries WMI Win32_Processor and returns the first processor's ProcessorId, retrying up to
    ''' seven times (V = 0 to 6) and logging each failure.
    ''' </summary>
    Friend Function GetCpuid()
        Try

            Dim V As Int16
            Dim Max As Int16 = 6
            Dim cpuInfo As String
            For V = 0 To Max
                Try
                    cpuInfo = String.Empty
                    Dim mc As New ManagementClass("Win32_Processor")
                    Dim moc As ManagementObjectCollection = mc.GetInstances()
                    Dim mo As ManagementObject
                    For Each mo In moc
                        If cpuInfo = String.Empty Then
                            '//only return cpuInfo from first CPU
                            cpuInfo = mo.Properties("ProcessorId").Value.ToString()
                        End If
                    Next
                    ' Returns on the first attempt that does not throw, even when no processor was
                    ' listed, in which case the result is an empty string.
                    Return cpuInfo
                Catch ex As Exception
                    WriteLog(ex.ToString)
                End Try
            Next
            ' V ends at 7 only when every attempt failed. End then stops the whole service
            ' process on Windows; Mono has no WMI, so there the service goes on without a CPU id.
            If V > Max Then
                WriteLog("Windows Management Instrumentation service is either not running or is not responding. This operating system service is required by Melranex andit needs to be running properly before startup can proceed. Please start this service and try again. Startup will now be terminated.")
                If Type.GetType("Mono.Runtime") Is Nothing Then End
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Decides OCR registration from the encrypted OFLAG value. "ONE", and a "THREE" whose OCRKey
    ''' fails to decrypt, fall through to load the stored count Opcnt and return False. "TWO" and
    ''' any other value set the count to 100 and return False. "THREE" with a key that decrypts
    ''' under cpuID returns True.
    ''' </summary>
    Public Function IsRegister() As Boolean
        Dim key As String
        Dim oKey As String
        Try
            oKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDSBK").GetValue("OFLAG")
            oKey = Decrypt(oKey, "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
            Select Case oKey
                Case "ONE"
                    IsRegister = False
                Case "TWO"
                    OCR_PageCount = 100
                    WriteLog("OCR trial period is completed")
                    Return False
                Case "THREE"
                    ' The key counts as valid only if it decrypts with this machine's CPU id as
                    ' the passphrase; Decrypt returns Nothing when it cannot.
                    key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("OCRKey")
                    key = Decrypt(key, cpuID, "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                    If Not key Is Nothing Then
                        Return True
                    Else
                        IsRegister = False
                    End If
                Case Else
                    OCR_PageCount = 100
                    Return False
            End Select
            ' Reached only by the "ONE" case and a failed "THREE"; the decrypted text is converted
            ' to the Short count.
            OCR_PageCount = Decrypt(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("Opcnt").ToString, "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' A missing registry key or any other error leaves OCR capped, and the function
            ' returns its default False.
            OCR_PageCount = 100
        End Try
    End Function
    ''' <summary>
    ''' Decrypts Base64 text with Rijndael in CBC mode. The key is derived by PasswordDeriveBytes
    ''' from the passphrase and the ASCII salt, and keySize is in bits. Callers must pass the same
    ''' arguments Encrypt used. On any failure it logs and returns Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte()
            initVectorBytes = Text.Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Text.Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            ' keySize / 8 is a Double, e.g. 24.0 for 192, which is narrowed to Integer to give a
            ' 24-byte key.
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As New RijndaelManaged()

            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As IO.MemoryStream
            memoryStream = New IO.MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim takes the upper bound, so the buffer is one byte longer than the ciphertext.
            ' Padded CBC plaintext is never longer than its ciphertext, so it fits, and only
            ' decryptedByteCount bytes are decoded.
            ReDim plainTextBytes(cipherTextBytes.Length)

            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)
            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            plainText = Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            Return plainText
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Reverse of Decrypt: the UTF-8 bytes are encrypted with the same key derivation and IV and
    ''' returned as Base64. It logs and returns Nothing on failure.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            Dim initVectorBytes As Byte()
            initVectorBytes = Text.Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Text.Encoding.ASCII.GetBytes(saltValue)

            Dim plainTextBytes As Byte()
            plainTextBytes = Text.Encoding.UTF8.GetBytes(plainText)

            Dim password As New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As New RijndaelManaged()

            symmetricKey.Mode = CipherMode.CBC
            Dim encryptor As ICryptoTransform
            encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

            Dim memoryStream As IO.MemoryStream
            memoryStream = New IO.MemoryStream()

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)

            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
            ' FlushFinalBlock writes the last padded block; without it, the tail of the plaintext
            ' would be missing from memoryStream.
            cryptoStream.FlushFinalBlock()

            Dim cipherTextBytes As Byte()
            cipherTextBytes = memoryStream.ToArray()
            memoryStream.Close()
            cryptoStream.Close()

            Dim cipherText As String
            cipherText = Convert.ToBase64String(cipherTextBytes)

            Return cipherText
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal: a'b becomes a''b.
    ''' Nothing and DBNull become an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
    ''' <summary>
    ''' One indexing pass. Each stage reads at most 25 rows, so a backlog is spread over later
    ''' 30-second ticks, and each stage marks the rows it handled so that later ticks move on.
    ''' </summary>
    Private Sub StartInexing()
        blnIndexingIsRunning = True
        Try
            Dim intTotalCount As Integer
            ' Pending work across the four sources is counted before any stage runs; only a
            ' non-zero total triggers the Optimize at the end.
            intTotalCount = objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE  WHERE FOLDERHEADER NOT LIKE 'DR%' AND FOLDERDELETEFLAG='N' AND (INDEXFLG ='N' or INDEXFLG IS NULL)", False)
            intTotalCount = intTotalCount + objDB.cmdExecuteScalar("select count(*) from container where FILEDELETEFLAG='N' AND (INDEXFLG='N' or INDEXFLG IS NULL)", False)
            intTotalCount = intTotalCount + objDB.cmdExecuteScalar("select count(*) from fileversion where INDEXFLG ='N' or INDEXFLG IS NULL", False)
            intTotalCount = intTotalCount + objDB.cmdExecuteScalar("Select count(*) from Index_Delete", False)
            ' OCR runs when registered, or while the unregistered count is below 100 (99 still
            ' allows one more file); otherwise the trial is closed out.
            If OCR_Register OrElse (Not OCR_Register AndAlso OCR_PageCount < 100) Then
                Try
                    blnOCRPDF = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("OCRPDF")
                    blnOCRTIF = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("OCRTIF")
                    ' OCR_FLAG 1 marks files queued for OCR; each handled row is set to 2 so it is
                    ' not picked up again.
                    dtRead = objDB.cmdExecuteReader("Select First 25 * from container where OCR_FLAG=" & 1)
                    While dtRead.Read()
                        If Not dtRead.Item("Fileid") Is DBNull.Value Then
                            ' GetPath returns "path>filename": "A\B\0000000012>report.pdf" gives
                            ' stResult(0) = A\B\0000000012 and strExt = ".pdf". "False>False"
                            ' means no path was found.
                            Dim stResult As String() = GetPath(dtRead.Item("Fileid")).ToString.Split(">")
                            If InStr(stResult(1).ToString(), ".") Then
                                strExt = System.IO.Path.GetExtension(stResult(1))
                            Else
                                strExt = ""
                            End If
                            If strExt.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                                If Not stResult(0).ToString() = "False" Then
                                    ' INDEXFLG goes back to 'N' before the PDF is OCRed, so the
                                    ' container stage indexes the file again afterwards.
                                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=2,INDEXFLG='N' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                                    OCR_File(stResult(0).ToString)
                                Else
                                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=2 where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                                End If
                            ElseIf strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) Then
                                ' The TIFF is indexed here rather than in the container stage,
                                ' which skips undeleted TIFFs.
                                blnIndexFolder = False
                                blnFileVersion = False
                                If Not stResult(0).ToString() = "False" Then
                                    ' addOfficeDocument OCRs TIFF text only when blnOCRTIF is
                                    ' False; otherwise the TIFF is indexed without its text.
                                    CreateIndexing(stResult(0).ToString + strExt, True)
                                    objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y',OCR_FLAG =2 where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                                Else
                                    objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y',OCR_FLAG =2 where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                                End If
                            End If
                        End If
                        ' The running page count is saved after every row, so pages already used
                        ' are kept even if the service stops partway through a batch.
                        Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("Opcnt", Encrypt(CStr(OCR_PageCount), "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192))
                    End While
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    ' The row that raised the error is marked done so it cannot stall every later
                    ' pass; the rest of this batch waits for a later tick.
                    objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=2 where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                Finally
                    dtRead.Close()
                    objDB.fbCmd.Dispose()

                End Try
                objDB.MemoryRefresh()
            Else
                ' Allowance used up: OCR_TrialCompleted runs on every tick while in this state.
                OCR_TrialCompleted()
            End If
            Try
                ' Folder columns are aliased to container names (FILEID, FILENAME, OWNERID,
                ' FILEDELETEFLAG), so the shared per-row code and addOfficeDocument can read
                ' either kind of row.
                dtRead = objDB.cmdExecuteReader("SELECT First 25 FOLDERID AS FILEID,OWNERID,FOLDERNAME AS FILENAME,FOLDERDESC AS FILEDESC, FOLDERCREATEDATE AS FILECREATEDDATE,FOLDERMODIFIEDDATE AS FILEMODIFIEDDATE,  FOLDERDELETEFLAG AS FILEDELETEFLAG, FOLDERACCESSEDDATE AS FILEACCESSEDDATE,CHECKOUTBY FROM FOLDERSTRUCTURE WHERE  INDEXFLG='N'")
                While dtRead.Read()
                    blnIndexFolder = True
                    blnFileVersion = False
                    If Not IsDBNull(dtRead.Item("Fileid")) Then
                        Dim stResult As String() = GetPath(dtRead.Item("Fileid")).ToString.Split(">")
                        If InStr(stResult(1).ToString(), ".") Then
                            strExt = System.IO.Path.GetExtension(stResult(1))
                        Else
                            strExt = ""
                        End If
                        If Not stResult(0).ToString() = "False" Then
                            ' A deleted item is only removed from the index and gets no new
                            ' document; a live one is removed and then added again.
                            If dtRead.Item("FILEDELETEFLAG") = "Y" Then
                                CreateIndexing(stResult(0).ToString + strExt)
                                objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                            Else
                                ' Undeleted TIFFs get neither a document nor INDEXFLG 'Y' in this
                                ' stage.
                                If strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) Then
                                Else
                                    CreateIndexing(stResult(0).ToString + strExt, True)
                                    objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                                End If
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                        End If
                    End If
                End While
            Catch ex As Exception
                WriteLog(ex.ToString)
                ' Marks the failing row done, as in the OCR stage.
                objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
            Finally
                dtRead.Close()
                objDB.fbCmd.Dispose()
            End Try
            objDB.MemoryRefresh()
            Try

                ' Shortcut (.lnk) entries are left out of this stage.
                dtRead = objDB.cmdExecuteReader("select First 25 * from container where INDEXFLG='N' and FILENAME NOT LIKE '%.lnk'")
                While dtRead.Read()
                    blnIndexFolder = False
                    blnFileVersion = False
                    If Not IsDBNull(dtRead.Item("Fileid")) Then
                        Dim stResult As String() = GetPath(dtRead.Item("Fileid")).ToString.Split(">")
                        If InStr(stResult(1).ToString(), ".") Then
                            strExt = System.IO.Path.GetExtension(stResult(1))
                        Else
                            strExt = ""
                        End If
                        If Not stResult(0).ToString() = "False" Then
                            If dtRead.Item("FILEDELETEFLAG") = "Y" Then
                                CreateIndexing(stResult(0).ToString + strExt)
                                objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                            Else
                                ' Undeleted TIFFs are skipped here; the OCR stage indexes them
                                ' when their OCR_FLAG is 1.
                                If strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) Then
                                Else
                                    CreateIndexing(stResult(0).ToString + strExt, True)
                                    objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                                End If
                            End If
                        Else
                            objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                        End If
                    End If
                End While
            Catch ex As Exception
                WriteLog(ex.ToString)
                objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
            Finally
                dtRead.Close()
                objDB.fbCmd.Dispose()
            End Try
            Try
                ' A version's FILEID starts with its container's 10-character FILEID, which is how
                ' the two tables are joined.
                dtRead = objDB.cmdExecuteReader("Select first 25 fileversion.fileid,Container.filename,fileversion.userid as OWNERID, fileversion.filesize,fileversion.versionnote,fileversion.FileCreateDate AS FILECREATEDDATE  from fileversion,CONTAINER  where container.Fileid = substrlen(fileversion.fileid,1,10) and fileversion.indexflg ='N' and Container.filename not like '%.lnk'")
                While dtRead.Read()
                    blnIndexFolder = False
                    blnFileVersion = True
                    If Not IsDBNull(dtRead.Item("Fileid")) Then
                        Dim stResult As String() = GetPath(dtRead.Item("Fileid").ToString.Substring(0, 10)).ToString.Split(">")
                        If InStr(stResult(1).ToString(), ".") Then
                            strExt = stResult(1).ToString.Substring(stResult(1).LastIndexOf("."))
                        Else
                            strExt = ""
                        End If
                        If Not stResult(0).ToString() = "False" Then
                            ' The index path becomes the container's folder plus the full version
                            ' id: A\B\0000000012 with version id 0000000012001 gives
                            ' A\B\0000000012001. addOfficeDocument sees an id longer than 10
                            ' characters and loads the content from FILEVERSION.
                            stResult(0) = stResult(0).ToString.Substring(0, stResult(0).LastIndexOf("\")) + "\" & dtRead.Item("FILEID")
                            CreateIndexing(stResult(0).ToString + strExt, True)
                            objDB.cmdExecuteNonQuery("Update fileversion set INDEXFLG='Y' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
                        End If
                    End If
                End While
            Catch ex As Exception
                WriteLog(ex.ToString)
                objDB.cmdExecuteNonQuery("Update fileversion set INDEXFLG='Y' where fileid ='" & SqlText(dtRead.Item("FileID")) & "'", Nothing, Nothing)
            Finally
                dtRead.Close()
                objDB.fbCmd.Dispose()
            End Try
            Try
                ' Index_Delete lists index paths to purge. Each is removed from the index with no
                ' document added, then deleted from the table.
                dtRead = objDB.cmdExecuteReader("Select first 25 * from index_Delete")
                While dtRead.Read()
                    CreateIndexing(dtRead(0).ToString)
                    objDB.cmdExecuteNonQuery("Delete from index_Delete where idPATH ='" & SqlText(dtRead(0).ToString) & "'", Nothing, Nothing)
                End While
            Catch ex As Exception
                WriteLog(ex.ToString)
                objDB.cmdExecuteNonQuery("Delete from index_Delete where idPATH ='" & SqlText(dtRead(0).ToString) & "'", Nothing, Nothing)
            Finally
                dtRead.Close()
                objDB.fbCmd.Dispose()
            End Try
            ' Optimize merges the index segments after a pass that had work; False opens the
            ' existing index rather than creating one.
            If intTotalCount > 0 Then
                writer = New IndexWriter(strIdxPath, New StandardAnalyzer(), False)
                writer.Optimize()
                writer.Close()
            End If


            ' Releases the command, trims memory and drops the pooled connection, so nothing stays
            ' held between ticks.
            objDB.fbCmd.Dispose()
            OptimizeMemory()
            objDB.closeConnection()
            FirebirdSql.Data.FirebirdClient.FbConnection.ClearPool(objDB.fbcon)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Try
                dtRead.Close()

            Catch ex1 As Exception

            End Try
            ' These are the messages CreateIndexing rethrows after wiping the index; the
            ' connection is then closed and its pool cleared.
            If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                Try
                    objDB.closeConnection()
                    FirebirdSql.Data.FirebirdClient.FbConnection.ClearPool(objDB.fbcon)
                Catch ex1 As Exception

                End Try
            End If
        Finally
            ' Cleared on every exit so that the next tick can start a pass.
            blnIndexingIsRunning = False

        End Try
    End Sub
    ''' <summary>
    ''' Ends the OCR allowance. Under OFLAG "THREE", registration is checked again and, if still
    ''' invalid, the count is pinned at 100. Under any other value, OFLAG becomes "TWO", the count
    ''' 100 is saved and OCR is switched off in the setting table.
    ''' </summary>
    Public Sub OCR_TrialCompleted()
        Try
            Dim oKey As String

            oKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDSBK").GetValue("OFLAG")
            oKey = Decrypt(oKey, "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
            If oKey = "THREE" Then
                OCR_Register = IsRegister()
                If Not OCR_Register Then
                    OCR_PageCount = 100
                    Dim key As String = Encrypt("100", "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("Opcnt", key)
                End If
            Else
                'Change the key value to 2 
                oKey = Encrypt("TWO", "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDSBK", True).SetValue("OFLAG", oKey)
                OCR_PageCount = 100
                Dim key As String = Encrypt("100", "<PASSPHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("Opcnt", key)
                objDB.cmdExecuteNonQuery("update setting set OCREnable = 0", Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' OCRs a PDF in place. Each page of strPhysicalLoc + path + strExt is recognised and written,
    ''' with its text layer, to a temporary multipage PDF that then replaces the original. It acts
    ''' only when strExt is .pdf. It returns True when done or when the file has no pages, and False
    ''' on any failure.
    ''' </summary>
    Public Function OCR_File(ByVal path As String) As Boolean
        Try
            Dim intOCRResult As Integer = 0

            EZTwain.LogFile(1)

            If strExt.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                Dim pageCount As Integer
                ' A fixed temporary name. A leftover copy is deleted first; if EZTwain still holds
                ' it open, EndMultipageFile releases it before the second delete.
                Dim msg As String = System.IO.Path.GetTempPath() + "Melranex_Temp.pdf"
                If File.Exists(msg) Then
                    Try
                        File.Delete(msg)
                    Catch ex As Exception
                        WriteLog(ex.ToString)
                        If ex.Message = "The process cannot access the file '" + msg + "' because it is being used by another process." Then
                            EZTwain.EndMultipageFile()
                            File.Delete(msg)
                        End If
                    End Try
                End If
                Dim hDib As System.IntPtr
                EZTwain.OCR_SetEngineKey(OCR_key)
                ' A page count of 0 or less means there is nothing to OCR, and the method returns
                ' True.
                pageCount = EZTwain.PagesInFile(strPhysicalLoc + path + strExt.ToString())
                If pageCount > 0 Then
                    Dim errored As Boolean
                    Try
                        EZTwain.SetFileAppendFlag(True)
                        EZTwain.BeginMultipageFile(msg)
                        Try

                            ' Pages are numbered from 0: for 3 pages, intOCRResult loads 0, 1 and
                            ' 2.
                            Do While intOCRResult < pageCount
                                hDib = EZTwain.DIB_LoadPage(strPhysicalLoc + path + strExt.ToString(), intOCRResult)
                                Application.DoEvents()
                                If hDib = System.IntPtr.Zero Then
                                    errored = True
                                    ' A page that will not load stops the run. A page that fails
                                    ' recognition is skipped, but it also marks the run as failed.
                                    Exit Do
                                End If
                                If EZTwain.OCR_RecognizeDib(hDib) > 0 Then
                                    EZTwain.OCR_WriteTextToPDF()
                                    EZTwain.DibWritePage(hDib)
                                Else
                                    errored = True
                                End If
                                intOCRResult += 1
                                EZTwain.DIB_Free(hDib)
                                ' Each processed page costs one unit of the allowance, whether or
                                ' not it was recognised. The cap is checked per file, so a 5-page
                                ' file started at 98 ends at 103.
                                If Not OCR_Register Then
                                    OCR_PageCount = OCR_PageCount + 1
                                End If

                            Loop

                        Catch ex As Exception
                            errored = True
                            WriteLog(ex.ToString)

                        End Try
                        EZTwain.EndMultipageFile()
                        ' On any failure, the original file is left untouched and the temporary
                        ' PDF is not copied.
                        If errored Then
                            Return False
                        End If

                        ' The original is renamed to _old, the OCRed copy is written in its place,
                        ' and _old is then removed, so a failed copy still leaves the original
                        ' under the _old name.
                        File.Move(strPhysicalLoc + path + strExt.ToString(), strPhysicalLoc + path + "_old" + strExt.ToString())
                        System.Threading.Thread.Sleep(10)
                        File.Copy(msg, strPhysicalLoc + path + strExt.ToString(), True)
                        System.Threading.Thread.Sleep(10)
                        File.Delete(strPhysicalLoc + path + "_old" + strExt.ToString())
                        Return True
                    Catch ex As Exception

                        WriteLog(ex.ToString)
                        Return False
                    End Try
                Else
                    Return True
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            OptimizeMemory()
        End Try
    End Function
    ''' <summary>
    ''' Asks Windows to trim this process's working set after memory-heavy work; failures are
    ''' ignored.
    ''' </summary>
    Public Sub OptimizeMemory()
        Try
            Dim currentProcess As Process = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(currentProcess.Handle, -1, -1)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Calls stored procedure GETPATH with FID and State 'Y' and returns the first column of its
    ''' first row, which callers split at '&gt;' into path and file name. A null, an empty result or
    ''' an error returns "False&gt;False", so the split always yields two parts.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String) As String
        Dim dtData As FirebirdSql.Data.FirebirdClient.FbDataReader
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("FID")
            arrValue.Add(filefolderid)
            arrParam.Add("State")
            arrValue.Add("Y")

            dtData = objDB.storeProcedureReader("GETPATH", arrParam, arrValue)
            If dtData.Read() Then
                If Not IsDBNull(dtData(0)) Then

                    Return dtData(0)
                Else
                    Return "False>" & "False"
                End If
            End If
            Return "False>" & "False"
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return "False>" & "False"
        Finally
            If dtData IsNot Nothing Then dtData.Close()

        End Try

    End Function
    ''' <summary>
    ''' Removes every index document whose FILEID is the last path segment without its extension,
    ''' then adds a fresh one through addOfficeDocument when blnAddDoc is True. Example:
    ''' A\B\0000000012.pdf becomes A\B\0000000012 and deletes FILEID 0000000012.
    ''' </summary>
    Public Function CreateIndexing(ByVal strFilePath As String, Optional ByVal blnAddDoc As Boolean = False) As Boolean
        Try
            Dim reader As Lucene.Net.Index.IndexReader
            Dim IDX_dir As Lucene.Net.Store.Directory
            ' A new index is created when the folder is missing or holds no index.
            ' Otherwise the existing index is opened and kept.
            If System.IO.Directory.Exists(strIdxPath) = False Then
                writer = New IndexWriter(strIdxPath, New StandardAnalyzer(), True)
                IDX_dir = Lucene.Net.Store.FSDirectory.GetDirectory(strIdxPath, False)
                reader = Lucene.Net.Index.IndexReader.Open(IDX_dir)

            ElseIf Lucene.Net.Index.IndexReader.IndexExists(strIdxPath) Then
                writer = New IndexWriter(strIdxPath, New StandardAnalyzer(), False)
                IDX_dir = Lucene.Net.Store.FSDirectory.GetDirectory(strIdxPath, False)
                reader = Lucene.Net.Index.IndexReader.Open(IDX_dir)
            Else
                writer = New IndexWriter(strIdxPath, New StandardAnalyzer(), True)
                IDX_dir = Lucene.Net.Store.FSDirectory.GetDirectory(strIdxPath, False)
                reader = Lucene.Net.Index.IndexReader.Open(IDX_dir)
            End If
            Try


                ' Unlock clears the lock held by the writer opened above, so the reader's Delete
                ' can run while that writer stays open for the add.
                Lucene.Net.Index.IndexReader.Unlock(IDX_dir)
                If InStr(strFilePath, ".") Then
                    strFilePath = strFilePath.ToString.Substring(0, strFilePath.LastIndexOf("."))

                End If
                reader.Close()
                reader = Lucene.Net.Index.IndexReader.Open(IDX_dir)
                Dim term As Term = New Term("FILEID", strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1))
                reader.Delete(term)
                reader.Close()
                IDX_dir.Close()

            Catch ex As Exception
                WriteLog(ex.ToString)
                reader.Close()
            End Try
            ' The writer is closed on both branches, since addOfficeDocument closes it after
            ' adding.
            If blnAddDoc Then
                If addOfficeDocument(strFilePath.ToString()) Then

                Else
                    Return False
                End If
            Else
                writer.Close()
            End If

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' These two messages are treated as a broken index. Its files are deleted, rows are
            ' reset to INDEXFLG 'N' so the whole store is indexed again from scratch, and the
            ' error is rethrown to StartInexing.
            If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                If System.IO.Directory.Exists(strIdxPath) Then
                    For Each strFls As String In System.IO.Directory.GetFiles(strIdxPath)
                        Try
                            File.Delete(strFls)
                        Catch ex1 As Exception

                        End Try
                    Next
                    objDB.cmdExecuteScalar("update container set IndexFlg = 'N'", False)
                    objDB.cmdExecuteScalar("update FileVersion set IndexFlg = 'N'", False)
                    objDB.cmdExecuteScalar("update Folderstructure set IndexFlg = 'N' where IndexFlg='Y'", False)
                    Throw ex
                End If
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one Lucene document for path (CreateIndexing has already stripped the extension) from
    ''' the current dtRead row and adds it with the open writer, which it then closes. TEXT holds
    ''' OCR or parser text and is indexed but not stored. FILEID and PATH are untokenised keywords,
    ''' so the exact-term delete in CreateIndexing can match FILEID.
    ''' </summary>
    Private Function addOfficeDocument(ByVal path As String) As Boolean
        Dim doc As New Document
        ' The client keeps a document's content in the database (CONTAINER.DOCUMENT, a version's in
        ' FILEVERSION), not under Docs: the OCR and the parser below read a temporary copy of it.
        Dim strFile As String = System.IO.Path.GetTempPath() + path.Substring(path.LastIndexOf("\") + 1) + strExt.ToString
        Try
            Dim strFilename As String = path.ToString.Substring(path.ToString.LastIndexOf("\") + 1)
            ' Ids longer than 10 characters are file versions. A missing or non-binary DOCUMENT
            ' writes an empty temporary file.
            File.WriteAllBytes(strFile, If(TryCast(objDB.cmdExecuteScalar("SELECT DOCUMENT FROM " & If(strFilename.Length > 10, "FILEVERSION", "CONTAINER") & " WHERE FILEID=@FILEID", New ArrayList From {"@FILEID"}, New ArrayList From {strFilename}), Byte()), New Byte() {}))
            System.Windows.Forms.Application.DoEvents()
            Try
                Dim blnContents As Boolean = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("ContentsIndex")
                ' Same allowance test as in StartInexing. When it fails, text comes from the
                ' parser only, and OCR_TrialCompleted closes out the trial.
                If OCR_Register OrElse (Not OCR_Register AndAlso OCR_PageCount < 100) Then
                    ' TIFFs are OCRed page by page into TEXT only when contents indexing is on and
                    ' OCRTIF is off. Every other case uses the parser for file types it accepts,
                    ' or else adds an empty TEXT.
                    If blnContents AndAlso Not blnOCRTIF AndAlso (strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase)) Then
                        Dim txtData As String = ""
                        Dim intVal As Integer = 0
                        Try
                            intVal = 0
                            EZTwain.OCR_SetEngineKey(OCR_key)
                            Dim intPages As Integer = EZTwain.PagesInFile(strFile)
                            If intPages > 0 Then
                                Dim hDib As System.IntPtr
                                While intVal < intPages
                                    EZTwain.DIB_SelectPageToLoad(intVal)
                                    hDib = EZTwain.DIB_LoadFromFilename(strFile)
                                    If EZTwain.OCR_RecognizeDib(hDib) > 0 Then
                                        txtData = txtData + vbNewLine + EZTwain.OCR_Text()
                                    End If
                                    EZTwain.DIB_Free(hDib)
                                    hDib = System.IntPtr.Zero
                                    intVal += 1
                                    If Not OCR_Register Then
                                        OCR_PageCount = OCR_PageCount + 1
                                    End If
                                End While
                                ' Recognised pages are joined with new lines; pages whose
                                ' recognition fails add nothing but still count against the
                                ' allowance.
                                doc.Add(Field.UnStored("TEXT", txtData))
                            Else
                                doc.Add(Field.UnStored("TEXT", ""))
                            End If
                        Catch ex As Exception
                            doc.Add(Field.UnStored("TEXT", ""))
                            WriteLog(ex.ToString)
                        End Try
                    Else
                        If blnContents AndAlso Parser.IsParseable(strFile) Then
                            Try
                                ' A parser failure adds no TEXT field at all, unlike the empty
                                ' TEXT added by the other branches.
                                doc.Add(Field.UnStored("TEXT", Parser.Parse(strFile)))
                            Catch ex As Exception
                            End Try
                        Else
                            doc.Add(Field.UnStored("TEXT", ""))
                        End If
                    End If
                Else
                    If blnContents AndAlso Parser.IsParseable(strFile) Then
                        Try
                            doc.Add(Field.UnStored("TEXT", Parser.Parse(strFile)))
                        Catch ex As Exception
                        End Try
                    Else
                        doc.Add(Field.UnStored("TEXT", ""))
                    End If

                    OCR_TrialCompleted()
                End If

                If InStr(path.ToString(), ".") Then
                    ' Takes the text between the last backslash and the last dot: A\B\0000000012.x
                    ' gives 0000000012.
                    Dim strA As String = path.Substring(path.LastIndexOf("\") + 1, (path.LastIndexOf(".") - 1) - path.LastIndexOf("\"))
                    doc.Add(Field.Keyword("FILEID", strA.ToString()))
                Else
                    doc.Add(Field.Keyword("FILEID", path.Substring(path.LastIndexOf("\") + 1)))
                End If

                If blnIndexFolder = False Then
                    ' VERSIONNOTE is read from the row only outside the folder stage.
                    If Not (IsDBNull(dtRead.Item("VERSIONNOTE"))) AndAlso Not dtRead.Item("VERSIONNOTE") Is Nothing Then
                        doc.Add(Field.Text("VERSIONNOTE", dtRead.Item("VERSIONNOTE")))
                    Else
                        doc.Add(Field.Text("VERSIONNOTE", ""))
                    End If
                Else
                    doc.Add(Field.Text("VERSIONNOTE", ""))
                End If
                doc.Add(Field.Text("OWNERID", dtRead.Item("OWNERID")))
                If InStr(path.ToString(), ".") Then
                    doc.Add(Field.Keyword("PATH", path.ToString().Substring(0, path.LastIndexOf("."))))
                Else
                    doc.Add(Field.Keyword("PATH", path.ToString))
                End If
                doc.Add(Field.Text("FILENAME", dtRead.Item("FILENAME")))
                If blnFileVersion = False Then
                    doc.Add(Field.Text("VERSIONFILE", "0"))
                Else
                    doc.Add(Field.Text("VERSIONFILE", "1"))
                End If
                ' Adding and then closing commits the document; the caller has already deleted any
                ' older entry with the same FILEID.
                writer.AddDocument(doc)
                writer.Close()
                Return True
            Catch ex As Exception
                WriteLog(ex.ToString)
                writer.Close()
                Return False
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            ' The temporary copy is removed whatever the outcome.
            File.Delete(strFile)
            OptimizeMemory()
        End Try
    End Function
    ''' <summary>
    ''' Appends a timestamped line to DVIndexer_Log.log beside the executable. Once the file exceeds
    ''' 1,000,000 bytes it is deleted and started afresh. Logging errors are swallowed so that a
    ''' failed write never interrupts the caller.
    ''' </summary>
    Sub WriteLog(ByVal action As String)
        Dim SW As StreamWriter
        Try

            If Not File.Exists(Application.StartupPath + "\DVIndexer_Log.log") Then
                SW = File.CreateText(Application.StartupPath + "\DVIndexer_Log.log")
            Else
                Dim fileObj As FileInfo = New FileInfo(Application.StartupPath + "\DVIndexer_Log.log")
                Dim lCount As Long = fileObj.Length
                If lCount > 1000000 Then
                    File.Delete(Application.StartupPath + "\DVIndexer_Log.log")
                    SW = File.CreateText(Application.StartupPath + "\DVIndexer_Log.log")
                Else
                    SW = File.AppendText(Application.StartupPath + "\DVIndexer_Log.log")
                End If
            End If
            SW.WriteLine("[" & Now & "]" + " " + action)
        Catch ex As Exception
        Finally
            If SW IsNot Nothing Then SW.Close()
        End Try

    End Sub

End Class
