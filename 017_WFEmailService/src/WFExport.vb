' Drains a queue table of workflow exports. Workflow_Export reads every WFEXPORT row and splits
' its location string into a target folder and two switches. It then hands each FL document id,
' with its WF_EXPORTDETAILS result, to File_Export. File_Export can copy the stored file bytes to
' disk through getMaxFileName and ReadFromFileStream, records an audit event through AddEvent, and
' writes or appends a CSV of the item's columns and properties; Folder_Export walks a folder tree
' recursively and feeds each folder and contained file to File_Export. Every database call here
' goes through the objDB field, which only Workflow_Export assigns, so it has to run before the
' other methods; Dispose releases it.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text
Imports DBOperation
Imports DVCommon

Public Class WFExport : Implements IDisposable

    ''' <summary>
    ''' AddEvent sends these members as integers in the EVENT parameter of ADDAUDITEVENT, so each
    ''' member's number is the value recorded, and renumbering a member changes what gets stored.
    ''' Only Export is used in this class.
    ''' </summary>
    Enum AuditEvent
        Subsetting = 1
        Viewed = 2
        Import = 3
        Copy = 4
        Routed = 5
        Renamed = 6
        Move = 7
        CheckedIn = 8
        CheckedOut = 9
        VersionChanged = 10
        ChangeAudit = 11
        ProfileChanged = 12
        ChangedSecurity = 13
        ChangedOwner = 14
        Delete = 15
        Restore = 16
        PermanentDeleted = 17
        Export = 18
        Scan = 19
        Overwrite = 20
        PrintPreview = 21
        DocumentNoteChanged = 22
        UndoCheckout = 23
        Share = 24
        AssignFlag = 25
        WFInitiate = 26
        WFComplete = 27
        WFCancel = 28
        SharedSpace = 29
        DESCRIPTION = 124
        SERIES = 125
        BASEDATE = 126
        CUSTOMFIELD = 127
        HOLDTYPE = 128
        HOLDREASON = 129
        Volume = 130
        OpenBatch = 131
        ApprovedBatch = 132
        RecordCreated = 133
        RemoveRecord = 134
        DisposedRecord = 135
    End Enum


    ''' <summary>
    ''' Members take the implicit values 0 and 1, which AddEvent passes as the ACCESS integer;
    ''' inserting a member before Denied would shift its value.
    ''' </summary>
    Enum AuditAccess
        Access
        Denied
    End Enum


    ''' <summary>
    ''' Set by the first Dispose call, so any later call skips the cleanup.
    ''' </summary>
    Private disposedValue As Boolean
    ''' <summary>
    ''' Connection wrapper shared by every method below. Workflow_Export creates and opens it, and
    ''' File_Export, Folder_Export, IsFileFolderExist and the private helpers read it without
    ''' checking for Nothing.
    ''' </summary>
    Dim objDB As clsSQLDBOperation

    ''' <summary>
    ''' Releases objDB only when called with disposing True, then sets disposedValue, so a second
    ''' call does nothing; with disposing False the field is left alone.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' DB cleanup
                If objDB IsNot Nothing Then
                    objDB.Dispose()
                End If
                objDB = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Public entry for callers and Using blocks; after cleanup it tells the runtime that a
    ''' finalizer run is no longer needed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub



    ''' <summary>
    ''' Processes the whole WFEXPORT queue in one pass. Each failure is logged and contained at its
    ''' own level: a bad document id skips only that id, a bad row skips only that row, and a
    ''' connection or query failure ends the run. A row is deleted only after its export reported
    ''' success, so failed rows stay queued for the next call.
    ''' </summary>
    Sub Workflow_Export()
        Dim arCriteria As New ArrayList
        Dim arValues As New ArrayList
        Dim arParamList As New ArrayList
        Dim ds, DSRow As DataSet
        Dim strLoc As String
        Dim isMeta As Boolean
        Dim blnCSV, blnColumnName As Boolean
        Dim strFileName, strCSVFileName As String
        Try
            ' Each call replaces objDB with a new connection object; if OpenConnection leaves
            ' blnConOpen False, the method returns without touching the queue.
            objDB = New clsSQLDBOperation(connectionString)
            Call objDB.OpenConnection()

            If Not objDB.blnConOpen Then
                Exit Sub
            End If
            ds = objDB.cmdDataset("SELECT * FROM WFEXPORT")
            For Each row As DataRow In ds.Tables(0).Rows
                Try
                    strCSVFileName = row.Item("FILENAME").ToString
                    strLoc = row.Item("EXPORTLOCATION").ToString
                    ' EXPORTLOCATION holds fields separated by ♥: the text before the first ♥ is
                    ' the target folder, the character right after it is the export-mode digit,
                    ' and the text after the last ♥ is the CSV flag. A value without ♥ makes
                    ' IndexOf return -1, Substring throws, and the row is logged and left in the
                    ' table.
                    Dim strParentPath As String = strLoc.Substring(0, strLoc.ToString.IndexOf("♥"))
                    System.IO.Directory.CreateDirectory(strParentPath)
                    ' Digit 0 exports the file itself plus its CSV row, and any other digit writes
                    ' only the CSV. Flag "T" gives one CSV per file; otherwise rows go to the
                    ' shared file named in FILENAME.
                    If strLoc.ToString.Substring(strLoc.IndexOf("♥") + 1, 1) = 0 Then
                        isMeta = True
                        If strLoc.ToString.Substring(strLoc.LastIndexOf("♥") + 1) = "T" Then
                            blnColumnName = True
                        Else
                            blnColumnName = False
                        End If
                    Else
                        isMeta = False
                        blnColumnName = (strLoc.ToString.Substring(strLoc.LastIndexOf("♥") + 1) = "T")
                    End If
                    ' DOCIDS is a comma-separated list; an empty value yields one empty id, which
                    ' still goes through WF_EXPORTDETAILS but fails the FL test below.
                    Dim datalist As String() = row.Item("DOCIDS").ToString.Split(",")
                    Dim blnExportedSuccessfully As Boolean
                    For Each docid As String In datalist
                        Try
                            arCriteria = New ArrayList
                            arValues = New ArrayList
                            arCriteria.Add("FFID")
                            arValues.Add(docid)
                            ' Fresh criteria lists are built for every id because the previous
                            ' ones are set to Nothing right after the call.
                            DSRow = objDB.storeProcedureDataset("WF_EXPORTDETAILS", arCriteria, arValues)
                            arCriteria = Nothing
                            arValues = Nothing
                            ' Only ids beginning with FL reach File_Export; other ids are fetched
                            ' and then ignored.
                            If docid.StartsWith("FL") Then
                                blnExportedSuccessfully = File_Export(docid, DSRow, strParentPath, isMeta, blnColumnName, strCSVFileName)
                            End If

                        Catch Exp As Exception
                            Call WriteLogError(LogLocation.SchedulerService, Exp)
                        End Try
                    Next
                    ' blnExportedSuccessfully is assigned only by File_Export calls, so after the
                    ' loop it holds the result of the most recent call; earlier failures in the
                    ' same row do not block the deletion. DOCGUID quotes are doubled before going
                    ' into the SQL literal.
                    If blnExportedSuccessfully Then
                        objDB.cmdExecuteNonQuery("DELETE FROM WFEXPORT WHERE DOCGUID = '" & Replace(row.Item("DOCGUID").ToString, "'", "''") & "'")
                    End If
                Catch ex As Exception
                    Call WriteLogError(LogLocation.SchedulerService, ex)
                End Try
            Next

        Catch ex As Exception
            Call WriteLogError(LogLocation.SchedulerService, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Writes the CSV record set for one file or folder id from the WF_EXPORTDETAILS result: table
    ''' 0 gives fixed columns, and table 1 gives PROPERTYNAME/PROPERTYVALUE pairs. With
    ''' blnExportBoth and an FL id, the stored content is also written to disk and its path becomes
    ''' the first CSV column. blnCreateSeperateCSV chooses a per-item CSV named after the item
    ''' instead of the shared strCSVFileName. Returns True on success or when the id no longer
    ''' exists, and False when an exception is caught.
    ''' </summary>
    Public Function File_Export(ByVal strFileID As String, ByVal dsFiles As DataSet, ByVal strExportLoc As String,
        ByVal blnExportBoth As Boolean, ByVal blnCreateSeperateCSV As Boolean,
        ByVal strCSVFileName As String)
        Try
            Dim strCSV As New System.Text.StringBuilder
            Dim metadata As String = ""

            Dim strFileName As String
            Dim arrDB_SubFolderCNT As New ArrayList

            ' An id the database no longer knows counts as success, so Workflow_Export can still
            ' drop its queue row. If the existence check itself throws, the Catch below returns
            ' False.
            If Not IsFileFolderExist(strFileID) Then
                Return True
            End If

            ' The trailing backslash is removed so that every path below can be built as location
            ' & "\" & name without a doubled separator.
            strExportLoc = IIf(strExportLoc.EndsWith("\"), strExportLoc.Substring(0, strExportLoc.Length - 1), strExportLoc)

            ' Only the first row of table 0 names the output; an empty table 0 throws here and the
            ' call returns False.
            strFileName = dsFiles.Tables(0).Rows(0)("NAME")
            Dim exportStatus As Boolean
            'Check File ID for exporting
            If blnExportBoth Then
                'For FolderName and FileName
                If strFileID.Substring(0, 2) = "FL" Then
                    '-------------------------------------------
                    'IMPORTANT - Rename of the exported file
                    strFileName = getMaxFileName(strFileName, strExportLoc)
                    ' getMaxFileName picks a name that does not exist yet, and FileMode.CreateNew
                    ' refuses to overwrite; if that name appears in between, the constructor
                    ' throws and the Catch returns False. ReadFromFileStream closes and disposes
                    ' the stream.
                    exportStatus = ReadFromFileStream(New IO.FileStream((strExportLoc.ToString & "\" & strFileName.ToString), FileMode.CreateNew, FileAccess.Write), strFileID, "0")
                    ' The audit event is recorded whether or not the bytes were written; only the
                    ' log line depends on exportStatus.
                    Call AddEvent(strFileID, AuditEvent.Export, String.Format("Exported through: {0} to: {1}", "Workflow Export", strExportLoc), AuditAccess.Access)
                    If exportStatus = True Then
                        WriteLogExport(String.Format("File {0} - {1} exported successfully.", strFileID, strFileName.ToString))
                    End If
                    '-------------------------------------------
                Else
                    exportStatus = True
                End If
            Else
                exportStatus = True
            End If

            'Check the export is success or not
            If exportStatus Then

                ' Header order is filepath (only when the file itself is exported), then every
                ' table 0 column in lower case, then each new property name from table 1. The data
                ' rows below follow the same order.
                If blnExportBoth Then
                    metadata &= "filepath,"
                End If

                For Each filecolumn As DataColumn In dsFiles.Tables(0).Columns

                    metadata = metadata & filecolumn.ColumnName.ToString.ToLower & ","
                Next

                Dim maxRepeats As Integer = 0
                Dim cnt As Integer = 0
                ' Table 1 holds PROPERTYNAME/PROPERTYVALUE rows, and repeats of a name must be
                ' adjacent. A name already in the header counts as a repeat: maxRepeats becomes the
                ' longest run of repeats and the name goes to arrDB_SubFolderCNT. The test looks for
                ' the whole name between commas of the header, so a name that is only part of an
                ' earlier column name gets a column of its own.
                For Each row As DataRow In dsFiles.Tables(1).Rows
                    If ("," & metadata.ToLower).Contains("," & row("PROPERTYNAME").ToString.ToLower & ",") Then
                        cnt = cnt + 1
                        If cnt > maxRepeats Then maxRepeats = cnt
                        arrDB_SubFolderCNT.Add(row("PROPERTYNAME").ToString)
                    Else
                        cnt = 0
                        metadata &= row("PROPERTYNAME").ToString.ToLower & ","
                    End If

                Next

                ' A shared CSV gets its header only while it does not exist, so later items append
                ' data rows under the first item's header, which is not rewritten when their
                ' property set differs.
                If blnCreateSeperateCSV Then 'True
                    strCSV.AppendLine(metadata.Substring(0, Len(metadata) - 1))
                Else
                    If Not System.IO.File.Exists(strExportLoc & "\" & strCSVFileName) Then
                        strCSV.AppendLine(metadata.Substring(0, Len(metadata) - 1))
                    End If
                End If
                'initialize
                metadata = ""

                ' Every data field is wrapped in double quotes with embedded quotes doubled, the
                ' usual CSV escaping, so commas and quotes inside values stay within one field.
                If blnExportBoth Then
                    'If file exported correct export the file path
                    metadata = metadata & """" & strExportLoc.ToString & "\" & strFileName.ToString & """"
                    metadata = metadata & ","
                End If

                ' All rows of table 0 are concatenated onto the same record, while the header
                ' lists its columns once, so the two match only when table 0 has one row.
                For Each fileEachAttributes As DataRow In dsFiles.Tables(0).Rows
                    For Each filecolumn As DataColumn In dsFiles.Tables(0).Columns
                        metadata += """" + fileEachAttributes(filecolumn.ColumnName).ToString.Replace("""", """""") + """" + ","

                    Next
                Next

                ' Snapshot of the fixed fields; each repeated row below restarts from it.
                Dim strVarMetadata As String = metadata

                ' Emits maxRepeats + 1 data rows. Properties in arrDB_SubFolderCNT contribute only their
                ' i-th value to row i, and all other properties repeat in every row. Example:
                ' property rows TAG=x, TAG=y, COLOR=red give maxRepeats 1, so row 0 ends "x","red" and
                ' row 1 ends "y","red".
                For i = 0 To maxRepeats
                    metadata = strVarMetadata
                    Dim cntx As Integer = 0
                    Dim strpropertyname As String = String.Empty
                    ' strpropertyname holds the previous row's name to detect where one property's
                    ' run ends; cntx counts the values seen so far in the current run of a
                    ' repeated property.
                    For Each folderRow As DataRow In dsFiles.Tables(1).Rows
                        If strpropertyname <> folderRow("PROPERTYNAME").ToString Then
                            ' When a repeated property's run ends after i values or fewer, an empty
                            ' quoted field keeps its column in row i.
                            If cntx <> 0 And cntx <= i Then metadata &= """"","
                            cntx = 0
                        End If
                        If arrDB_SubFolderCNT.Contains(folderRow("PROPERTYNAME").ToString) Then

                            ' Only the i-th value of a repeated property is emitted: with values
                            ' x, y and i = 1, x is skipped and y is written.
                            If cntx = i Then
                                metadata += """" + folderRow("PROPERTYVALUE").ToString.Replace("""", """""") + """" + ","
                            End If
                            cntx = cntx + 1
                        Else
                            metadata += """" + folderRow("PROPERTYVALUE").ToString.Replace("""", """""") + """" + ","
                        End If
                        strpropertyname = folderRow("PROPERTYNAME").ToString
                    Next
                    strCSV.AppendLine(metadata.Substring(0, Len(metadata) - 1))
                Next

                arrDB_SubFolderCNT.Clear()
                arrDB_SubFolderCNT = Nothing

                ' The per-item CSV is named after the exported file name plus .csv and overwrites
                ' an earlier CSV of that name; the shared CSV is appended to when it already
                ' exists.
                If blnCreateSeperateCSV Then 'True   
                    System.IO.File.WriteAllText(strExportLoc & "\" & IO.Path.GetFileName(strFileName) & ".csv", strCSV.ToString, Encoding.UTF8)
                    WriteLogExport(String.Format("File {0} - {1} csv exported successfully.", strFileID, IO.Path.GetFileName(strFileName) & ".csv"))
                Else
                    If System.IO.File.Exists(strExportLoc & "\" & strCSVFileName) Then ' Append to existing file
                        Dim csvWriter As System.IO.StreamWriter
                        ' File.AppendText writes UTF-8 without a byte-order mark, while a new file
                        ' from WriteAllText with Encoding.UTF8 starts with one, so the shared file
                        ' carries a single mark at its start.
                        csvWriter = System.IO.File.AppendText(strExportLoc & "\" & strCSVFileName)
                        csvWriter.Write(strCSV.ToString)
                        csvWriter.Close()
                        WriteLogExport(String.Format("File {0} - {1} csv entry appended successfully.", strFileID, strCSVFileName))
                    Else
                        System.IO.File.WriteAllText(strExportLoc & "\" & strCSVFileName, strCSV.ToString, Encoding.UTF8)
                        WriteLogExport(String.Format("File {0} - {1} csv exported successfully.", strFileID, strCSVFileName))
                    End If
                End If

                ' This is the only success return. When the disk export failed, control falls past
                ' the If, the function returns Nothing, and Workflow_Export reads that as False.
                Return True
            End If
        Catch ex As Exception
            ' Errors go to both the export log and the general error log, and the caller gets
            ' False.
            WriteLogExport("FileID:" & strFileID & " - " & ex.ToString)
            Call WriteLogError(LogLocation.SchedulerService, ex)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Appends a timestamped line to a log file under the common application data folder. A new or
    ''' freshly rotated file first gets a header line with the server version read from the local
    ''' machine registry. Any exception, including a missing registry value, is swallowed, so
    ''' logging never interrupts an export.
    ''' </summary>
    <MethodImplAttribute(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Sub WriteLogExport(ByVal action As String)

        Try
            Dim logWrite As IO.StreamWriter
            If Not System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log") Then
                logWrite = System.IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log")
                logWrite.WriteLine("[" & Now & "]" & vbTab & "Software version " & Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("version").ToString & "-----")
            Else
                Dim log As New IO.FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log")
                ' Above 20 MB (20 × 1024 × 1024 bytes), the current log replaces the -old backup,
                ' after deleting any earlier backup, and a new file is started, so only one backup
                ' is kept.
                If log.Length > 20 * 1024 * 1024 Then
                    If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log-old.log") Then
                        System.IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log-old.log")
                        FileSystem.Rename(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log-old.log")
                    Else
                        FileSystem.Rename(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log-old.log")
                    End If
                    logWrite = System.IO.File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log")
                    logWrite.WriteLine("[" & Now & "]" & vbTab & "Software version " & Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("version").ToString & "-----")
                Else
                    logWrite = System.IO.File.AppendText(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Melranex\WFExport_Log.log")
                End If
            End If


            ' Each entry is the current local time in brackets, a tab, and the message; the writer
            ' is closed after the line so the file is not held open between calls.
            logWrite.WriteLine("[" & Now & "]" & vbTab & action)
            logWrite.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Exports a folder subtree: first the folder row itself, then each file that CONTAINER lists
    ''' for it, then each child folder found through FOLDERHEADER, each in a directory named after
    ''' its folder. All items share strCSVFileName and the same switches. An error is logged and
    ''' stops the rest of that folder's walk, and the function returns Nothing in every case. The
    ''' recursion ends only if the FOLDERHEADER links contain no cycle.
    ''' </summary>
    Public Function Folder_Export(ByVal strFolderID As String, ByVal strExportLoc As String,
        ByVal blnExportBoth As Boolean, ByVal blnCreateSeperateCSV As Boolean,
        ByVal strCSVFileName As String)
        Try
            'Get FolderName
            Dim strFolder As String = objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE  WHERE FOLDERID='" & Replace(strFolderID, "'", "''") & "'", False)
            ' The folder's name is appended to the incoming path, so directory depth follows
            ' folder depth; for example, C:\Out with folder Reports and child Q1 gives
            ' C:\Out\Reports\Q1.
            strExportLoc = strExportLoc & "\" & strFolder
            'Export the folder in to directory
            Dim arrCriteria As New ArrayList
            Dim arrValues As New ArrayList
            Dim dsFiles As DataSet
            arrCriteria.Add("FFID")
            arrValues.Add(strFolderID)

            dsFiles = objDB.storeProcedureDataset("WF_EXPORTDETAILS", arrCriteria, arrValues)
            arrCriteria = Nothing
            arrValues = Nothing
            Try
                ' A failure to create the directory is ignored here; the later writes into it then
                ' fail inside File_Export and are logged there.
                System.IO.Directory.CreateDirectory(strExportLoc)
            Catch ex As Exception

            End Try

            ' The folder's own id does not start with FL, so File_Export writes only its CSV
            ' record and never file bytes.
            File_Export(strFolderID, dsFiles, strExportLoc, blnExportBoth, blnCreateSeperateCSV, strCSVFileName)

            ' Folder export   
            Dim dtDocs As DataTable = objDB.cmdDataTable("SELECT FILEID FROM CONTAINER WHERE FOLDERID='" & Replace(strFolderID, "'", "''") & "'")
            ' Each contained file is fetched and exported on its own; File_Export's return value
            ' is not checked, so one failure does not stop the others.
            For Each dr As DataRow In dtDocs.Rows
                Dim arrCriteria1 As New ArrayList
                Dim arrValues1 As New ArrayList
                Dim dsFiles1 As DataSet
                arrCriteria1.Add("FFID")
                arrValues1.Add(dr("FILEID"))
                dsFiles1 = objDB.storeProcedureDataset("WF_EXPORTDETAILS", arrCriteria1, arrValues1)
                arrCriteria1 = Nothing
                arrValues1 = Nothing

                File_Export(dr("FILEID"), dsFiles1, strExportLoc, blnExportBoth, blnCreateSeperateCSV, strCSVFileName)
            Next

            ' Child folders recurse with the extended path, so their directories nest under this
            ' one.
            Dim dtFolder As DataTable = objDB.cmdDataTable("SELECT FOLDERID,FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERHEADER='" & Replace(strFolderID, "'", "''") & "'")
            For Each dr As DataRow In dtFolder.Rows
                Folder_Export(dr("FOLDERID"), strExportLoc, blnExportBoth, blnCreateSeperateCSV, strCSVFileName)
            Next

        Catch ex As Exception
            Call WriteLogError(LogLocation.SchedulerService, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a name that does not exist yet in strLocation, or fileName unchanged when it is
    ''' free. A numeric suffix after the last underscore is incremented; otherwise _1, _2 and so on
    ''' are added before the extension. On an unexpected error, the last candidate assigned is
    ''' returned.
    ''' </summary>
    Private Function getMaxFileName(ByVal fileName As String, strLocation As String) As String
        Try
            getMaxFileName = fileName
            Dim i As Integer = 1
            If IO.File.Exists(strLocation & "\" & fileName) Then
                If fileName.LastIndexOf("_") > 0 Then
                    Try
                        ' The suffix is the text between the last underscore and the extension:
                        ' for report_3.pdf, the name without extension has 8 characters and the
                        ' underscore is at index 6, so the length is 8 − 6 − 1 = 1 and the suffix
                        ' is 3.
                        Dim StrNumber As String = fileName.Substring(fileName.LastIndexOf("_") + 1, Len(Path.GetFileNameWithoutExtension(fileName)) - fileName.LastIndexOf("_") - 1)
                        Do
                            ' StrNumber keeps its last value while i also grows, so the steps
                            ' widen: with report_3.pdf taken, the candidates are report_4.pdf,
                            ' then report_6.pdf, then report_9.pdf, until one is free.
                            StrNumber = CInt(StrNumber) + i
                            getMaxFileName = fileName.Substring(0, fileName.LastIndexOf("_") + 1) & StrNumber & IO.Path.GetExtension(fileName)
                            i = i + 1
                        Loop While IO.File.Exists(strLocation & "\" & getMaxFileName)
                    Catch ex As Exception
                        ' Reached when the suffix is not a number: my_file.pdf gives
                        ' my_file_1.pdf, then my_file_2.pdf, and an empty suffix as in name_.pdf
                        ' gives name__1.pdf.
                        Do
                            getMaxFileName = Path.GetFileNameWithoutExtension(fileName) & "_" & i & IO.Path.GetExtension(fileName)
                            i = i + 1
                        Loop While IO.File.Exists(strLocation & "\" & getMaxFileName)
                    End Try
                Else
                    ' With no underscore past the first character, a.pdf becomes a_1.pdf, then
                    ' a_2.pdf.
                    Do
                        getMaxFileName = Path.GetFileNameWithoutExtension(fileName) & "_" & i & IO.Path.GetExtension(fileName)
                        i = i + 1
                    Loop While IO.File.Exists(strLocation & "\" & getMaxFileName)
                End If
            Else
                getMaxFileName = fileName
            End If
        Catch ex As Exception
            Call WriteLogError(LogLocation.SchedulerService, ex)
        End Try
    End Function

    ''' <summary>
    ''' Copies a stored file's bytes, read through the READFROMFILESTREAM procedure, into
    ''' FileDownload and, when given, into filestreampdfviewer. Files of at most 100 MB are read in
    ''' one call, and larger ones in 1 MB chunks with 1-based offsets. Returns True on success,
    ''' including an empty file, and False on any exception; FileDownload is disposed on exit either
    ''' way.
    ''' </summary>
    Private Function ReadFromFileStream(ByRef FileDownload As IO.FileStream, ByVal strFileID As String, ByVal INIT As String, Optional ByRef filestreampdfviewer As IO.MemoryStream = Nothing) As Boolean
        Dim CHUNKSIZE As Long = 1024 * 1024
        Dim DS As New DataSet
        Dim filestreamBuff() As Byte
        Dim arPropNames As New ArrayList
        Dim arPropValues As New ArrayList
        Dim arrPropIndex As New ArrayList
        Dim arrPropDirection As New ArrayList
        Dim arrPropType As New ArrayList
        Dim arrPropSize As New ArrayList
        Try
            ' GET_FILESIZE receives INIT and the id as SQL literals with quotes doubled; the
            ' result is converted to Long.
            Dim FileSize As Long = objDB.cmdExecuteScalar("SELECT DBO.GET_FILESIZE('" & Replace(INIT, "'", "''") & "','" & Replace(strFileID, "'", "''") & "')", False)
            ' A size of 0 returns before writing anything; the Finally block still disposes
            ' FileDownload, so the file File_Export created stays on disk with no content.
            If FileSize = 0 Then
                Return True
            End If
            If FileSize <= 1024 * 1024 * 100 Then   '---------> if file size less than 100Mb
                arPropNames.Add("INIT") '---------> for verifying the initialization code to identify the database associated with the file.
                ' The single-call path sends INIT with 6 added, so "0" goes out as "6", while the
                ' chunked path below sends INIT unchanged.
                arPropValues.Add((CDbl(INIT) + 6).ToString) '---------> getting the datas from file starts with 6 postion,
                arrPropIndex.Add(1)
                arrPropType.Add(SqlDbType.Char)
                arrPropSize.Add(1)

                arPropNames.Add("FID")
                arPropValues.Add(strFileID)
                arrPropIndex.Add(1)
                arrPropType.Add(SqlDbType.VarChar)
                arrPropSize.Add(strFileID.Length)

                arPropNames.Add("FILEOFFSET") '---------> Get from the startting 
                arPropValues.Add(0)
                arrPropIndex.Add(1)
                arrPropType.Add(SqlDbType.BigInt)
                arrPropSize.Add(1)

                arPropNames.Add("LENGTHOFDATA") '---------> Length of file in down load location
                arPropValues.Add(FileSize)
                arrPropIndex.Add(1)
                arrPropType.Add(SqlDbType.Int)
                arrPropSize.Add(FileSize)

                DS = objDB.storeProcedureDataset("READFROMFILESTREAM", arPropNames, arPropValues, , arrPropIndex, arrPropType, arrPropSize)
                ' The first column of the first row is taken as the whole byte array; an empty
                ' result throws and the method returns False.
                filestreamBuff = DS.Tables(0).Rows(0).Item(0)
                If Not FileDownload Is Nothing Then
                    FileDownload.Write(filestreamBuff, 0, filestreamBuff.Length)
                    FileDownload.Close()
                End If
                If Not filestreampdfviewer Is Nothing Then
                    filestreampdfviewer.Write(filestreamBuff, 0, filestreamBuff.Length)
                    filestreampdfviewer.Seek(0, SeekOrigin.Begin)
                End If
                ' The parameter lists are cleared after each call so the next call starts with
                ' exactly four parameters instead of accumulating them.
                arPropNames.Clear()
                arPropValues.Clear()
                arrPropIndex.Clear()
                arrPropDirection.Clear()
                arrPropType.Clear()
                arrPropSize.Clear()
                DS.Clear()
            Else
                ' Offsets start at 1. For a 2,621,440-byte file, i takes 1, 1,048,577 and
                ' 2,097,153: the first two read full 1,048,576-byte chunks, and the last reads
                ' 2,621,440 − 2,097,153 + 1 = 524,288 bytes.
                For i As Long = 1 To FileSize Step CHUNKSIZE
                    ' Only the last value of i fails this test, because the next step would pass
                    ' FileSize. The Else branch therefore runs exactly once, at the end, even when
                    ' FileSize is a multiple of CHUNKSIZE, and it is where the stream is closed
                    ' and the memory stream rewound.
                    If i + CHUNKSIZE <= FileSize Then
                        arPropNames.Add("INIT") '---------> for verifying the initialization code to identify the database associated with the file.
                        arPropValues.Add(INIT.ToString)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.Char)
                        arrPropSize.Add(1)

                        arPropNames.Add("FID")
                        arPropValues.Add(strFileID)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.VarChar)
                        arrPropSize.Add(10)

                        arPropNames.Add("FILEOFFSET") '---------> Get from the startting 
                        arPropValues.Add(i)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.BigInt)
                        arrPropSize.Add(i)

                        arPropNames.Add("LENGTHOFDATA") '---------> Length of file in down load location
                        arPropValues.Add(CHUNKSIZE)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.Int)
                        arrPropSize.Add(CHUNKSIZE)

                        DS = objDB.storeProcedureDataset("READFROMFILESTREAM", arPropNames, arPropValues, , arrPropIndex, arrPropType, arrPropSize)
                        filestreamBuff = DS.Tables(0).Rows(0).Item(0)
                        If Not FileDownload Is Nothing Then
                            FileDownload.Write(filestreamBuff, 0, filestreamBuff.Length)
                        End If
                        If Not filestreampdfviewer Is Nothing Then
                            filestreampdfviewer.Write(filestreamBuff, 0, filestreamBuff.Length)
                        End If
                        arPropNames.Clear()
                        arPropValues.Clear()
                        arrPropIndex.Clear()
                        arrPropDirection.Clear()
                        arrPropType.Clear()
                        arrPropSize.Clear()
                        DS.Clear()
                    Else
                        arPropNames.Add("INIT") '---------> for verifying the initialization code to identify the database associated with the file.
                        arPropValues.Add(INIT.ToString)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.Char)
                        arrPropSize.Add(1)

                        arPropNames.Add("FID")
                        arPropValues.Add(strFileID)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.VarChar)
                        arrPropSize.Add(10)

                        arPropNames.Add("FILEOFFSET") '---------> Get from the startting 
                        arPropValues.Add(i)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.BigInt)
                        arrPropSize.Add(0)

                        arPropNames.Add("LENGTHOFDATA") '---------> Length of file in down load location
                        arPropValues.Add(FileSize - i + 1)
                        arrPropIndex.Add(1)
                        arrPropType.Add(SqlDbType.Int)
                        arrPropSize.Add(0)


                        DS = objDB.storeProcedureDataset("READFROMFILESTREAM", arPropNames, arPropValues, , arrPropIndex, arrPropType, arrPropSize)
                        filestreamBuff = DS.Tables(0).Rows(0).Item(0)
                        If Not FileDownload Is Nothing Then
                            FileDownload.Write(filestreamBuff, 0, filestreamBuff.Length)
                            FileDownload.Close()
                        End If
                        If Not filestreampdfviewer Is Nothing Then
                            filestreampdfviewer.Write(filestreamBuff, 0, filestreamBuff.Length)
                            ' Rewinding after the final write lets a reader of the memory stream
                            ' start at its first byte.
                            filestreampdfviewer.Seek(0, SeekOrigin.Begin)
                        End If
                        arPropNames.Clear()
                        arPropValues.Clear()
                        arrPropIndex.Clear()
                        arrPropDirection.Clear()
                        arrPropType.Clear()
                        arrPropSize.Clear()
                        DS.Clear()
                    End If
                Next
            End If
            Return True

        Catch ue As UnauthorizedAccessException
            WriteLogError(LogLocation.SchedulerService, ue)
            Return False
        Catch ex As Exception
            Call WriteLogError(LogLocation.SchedulerService, ex)
            Return False
        Finally
            ' Runs on success and on failure, so the FileStream opened by File_Export is released
            ' even when a read throws midway, leaving a partial file behind.
            DS.Dispose()
            filestreamBuff = Nothing
            If Not FileDownload Is Nothing Then
                FileDownload.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Records one audit row through ADDAUDITEVENT under a fixed user id, with the event and access
    ''' values as integers and ActionFlg defaulting to 2. Failures are logged through WriteLog and,
    ''' when show_error is set, shown in a message box; they are never propagated.
    ''' </summary>
    Private Sub AddEvent(ByVal fileid As String, ByVal Ev As AuditEvent, ByVal Remarks As String, ByVal access As AuditAccess, Optional ByVal ActionFlg As Integer = 2)
        Try
            ' Ids longer than 10 characters are skipped without any audit row or log entry.
            If fileid.Length > 10 Then
                Exit Sub
            End If
            Dim arr As New ArrayList
            Dim values As New ArrayList
            arr.Add("FILEIDS")
            values.Add(fileid)
            arr.Add("USERID")
            values.Add("UR0000")
            arr.Add("EVENT")
            values.Add(Convert.ToInt32(Ev))
            arr.Add("FLG")
            values.Add(ActionFlg)
            arr.Add("REMARKS")
            values.Add(Remarks)
            arr.Add("ACCESS")
            values.Add(Convert.ToInt32(access))
            objDB.storeProcedureNonQuery("ADDAUDITEVENT", arr, values)
            arr = Nothing
            values = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Asks the database function ISFILEFOLDEREXIST about the id; only the exact result "T" counts
    ''' as existing. A failing query is logged, optionally shown, and then rethrown, which
    ''' File_Export turns into a False return.
    ''' </summary>
    Public Function IsFileFolderExist(strFileID As String) As Boolean
        Try
            If objDB.cmdExecuteScalar("SELECT DBO.ISFILEFOLDEREXIST('" & Replace(strFileID, "'", "''") & "')", False) = "T" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        End Try
    End Function

End Class
