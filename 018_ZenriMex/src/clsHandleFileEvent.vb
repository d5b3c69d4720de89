' Reacts to a file that has appeared or changed on disk, given its path and the ID of the process
' that touched it. A local LiteDB table of FileProcess records tracks known files. A file under
' the checkout path is matched to a file ID through COStatusSB.XML, then either uploaded to the
' server or registered as checked out. A file elsewhere is offered for import through a dialog run
' on the main form's thread, then registered, deleted or sent to the recycle bin. Each server call
' opens and closes its own clsSQLDBOperation connection, and errors are logged rather than raised
' to the caller.
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports DVCommon
Imports DVUser

Public Class clsHandleFileEvent
    ''' <summary>
    ''' Created on the first event and reused by later events; AddProcessList also creates it if it
    ''' is still Nothing.
    ''' </summary>
    Dim liteDB As LiteDBOperation
    ''' <summary>
    ''' Returns without doing anything if the file no longer exists, for example when it was deleted
    ''' or renamed before the event was handled.
    ''' </summary>
    Public Sub HandleFileEvent(ByVal filePath As String, ProcessID As Integer)
        Try
            Dim strSourceFile As String = filePath
            If Not File.Exists(strSourceFile) Then
                Exit Sub
            End If
            If liteDB Is Nothing Then
                liteDB = New LiteDBOperation
            End If
            Dim checkOutPath As String = GetCheckOutPathValue()
            'Handle UNC Path of Network Drive
            If Not checkOutPath.StartsWith("\\") Then
                Dim driveInfo As New DriveInfo(checkOutPath.Substring(0, 2))
                If driveInfo.DriveType = DriveType.Network Then
                    Dim uncPath = GetUNCPath(checkOutPath.Substring(0, 2))
                    strSourceFile = strSourceFile.ToLower().Replace(uncPath.ToLower(), checkOutPath.Substring(0, 2).ToLower())
                End If
            End If

            Dim getFile As FileProcess
            ' The checkout branch always leaves the method in its first pass. The other branch
            ' loops again only after deleting a LiteDB record that has no FileID, so the record is
            ' read again before the upload or import step below.
            While True
                getFile = liteDB.GetByFilePath(strSourceFile)

                'If folder == pathCheckOut  => Edit file -> Update to server
                If strSourceFile.ToLower().StartsWith(checkOutPath.ToLower()) Then
                    'Edit file -> Update to server
                    'Reload COStatusSB coz this file event may occur before this file status result return from server
                    Try
                        Dim updateStatusSBXml As New XmlDocument
                        If blnTraceOn Then
                            WriteLog($"File detected at checkout location: {strSourceFile}")
                        End If
                        ' COStatusSB.XML is reloaded on every pass because the server status for
                        ' this file may be written after the event fires. Each miss sleeps 500 ms.
                        ' After the 9th miss retryMax is 9, which is above 8, so the method gives
                        ' up after about 4.5 seconds without touching the file.
                        Dim retryMax As Integer = 0
                        Dim retry As Boolean = True
                        Dim statusNode As XmlNode
                        While retry
                            statusNode = Nothing
                            updateStatusSBXml.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\COStatusSB.XML")
                            ' Each child element holds a full file path as its inner text and is
                            ' matched without regard to case. The element's name is used as the
                            ' file ID further down.
                            For Each fileNode As XmlNode In updateStatusSBXml.DocumentElement.ChildNodes
                                If String.Equals(fileNode.InnerText, strSourceFile, StringComparison.OrdinalIgnoreCase) Then
                                    statusNode = fileNode
                                    retryMax = 0
                                    retry = False
                                    If blnTraceOn Then
                                        WriteLog($"File entry found in COStatusSB.xml: ")
                                    End If
                                    Exit For
                                End If
                            Next
                            If statusNode IsNot Nothing Then
                                Exit While
                            Else
                                Thread.Sleep(500)
                                retryMax += 1
                            End If
                            If retryMax > 8 Then
                                If blnTraceOn Then
                                    WriteLog($"File entry not found in COStatusSB.xml: ")
                                End If
                                retry = False
                                Exit Sub
                            End If
                        End While
                        Dim strFileId As String = statusNode.Name
                        Dim fileName = Path.GetFileName(strSourceFile)
                        If getFile IsNot Nothing Then
                            If blnTraceOn Then
                                WriteLog("Start processing....File exists in LiteDB")
                            End If
                            ' Processing continues when the file is locked, meaning open in an
                            ' editor, or when its extension is in extList. An unlocked file with
                            ' any other extension is ignored.
                            If IsFileLocked(strSourceFile) = False AndAlso extList.Contains(Path.GetExtension(strSourceFile).ToLower()) = False Then
                                If blnTraceOn Then
                                    WriteLog($"File is not locked and no supported extension")
                                End If
                                Exit Sub
                            Else
                                ' A file whose ID is in downloadFileList is being written by a
                                ' download, so that write is not uploaded back to the server.
                                If downloadFileList.Contains(strFileId, StringComparer.OrdinalIgnoreCase) Then
                                    If blnTraceOn Then WriteLog("File exists in download file list")
                                    Exit Sub
                                End If
                                If getFile.IsOpen = False Then
                                    UpdateFileLockStatus(strSourceFile, Nothing)
                                End If

                                ' The previous timestamp is kept so that a failed upload can
                                ' restore it, which lets the next event for the same file try the
                                ' upload again.
                                Dim prevModified = getFile.LastModified
                                ' Timestamps are compared only to hundredths of a second. For
                                ' example, 10:00:00.123 and 10:00:00.129 both format as ".12", so
                                ' they count as unchanged and the event is dropped as a repeat of
                                ' an already handled write.
                                If Format(getFile.LastModified, "MM-dd-yyyy h:mm:ss.ff tt").ToString <> Format(File.GetLastWriteTime(strSourceFile), "MM-dd-yyyy h:mm:ss.ff tt").ToString Then
                                    If blnTraceOn Then
                                        WriteLog("File last modified date has changed")
                                    End If
                                    ' The new timestamp is saved before uploading, so repeated
                                    ' events for the same write stop at the comparison above.
                                    getFile.LastModified = File.GetLastWriteTime(strSourceFile)
                                    liteDB.SaveRecord(getFile)
                                Else
                                    Exit Sub
                                End If

                                ' The saving popup runs on a separate task that is not awaited, so
                                ' the upload goes ahead at the same time.
                                Task.Run(Sub() SavePopup)
                                'Update to Server
                                Dim document = GetBytesFromFile(strSourceFile)
                                If Not document Is Nothing Then
                                    If blnTraceOn Then
                                        WriteLog($"Before SaveDocumentToDB")
                                    End If
                                    Try
                                        SaveDocumentToDB(getFile.FileID, document)
                                    Catch
                                        ' Restores the old timestamp and rethrows. The outer Catch
                                        ' then logs the error and the method ends.
                                        getFile.LastModified = prevModified
                                        liteDB.SaveRecord(getFile)
                                        Throw
                                    End Try
                                    document = Nothing
                                    If blnTraceOn Then
                                        WriteLog($"After SaveDocumentToDB")
                                    End If
                                End If
                                If blnTraceOn Then
                                    WriteLog("Finished processing....")
                                End If
                            End If
                        Else
                            ' The file is in the checkout folder but has no LiteDB record, so it
                            ' is registered as a checked-out file.
                            If blnTraceOn Then
                                WriteLog("Start processing....File not exists in LiteDB")
                            End If
                            Dim document = GetBytesFromFile(strSourceFile)
                            If Not document Is Nothing Then
                                If blnTraceOn Then
                                    WriteLog("Start PrepareDocumentToLoad")
                                End If

                                'Add new record of checkout file not exists in liteDB
                                'Caused by random behavior of DatabaseJob
                                Dim sqlDB As clsSQLDBOperation = Nothing
                                ' Checks whether the server already has a CHECKOUTFILELIST row for
                                ' this ID. Single quotes are doubled so the ID stays inside the
                                ' SQL literal. A failed lookup is logged and treated as not found.
                                Dim chkOutFound = False
                                Try
                                    sqlDB = New clsSQLDBOperation(connectionString)
                                    Dim chkOutFileID As String = CStr(sqlDB.cmdExecuteScalar($"SELECT FILEID FROM CHECKOUTFILELIST WHERE FILEID ='{Replace(strFileId, "'", "''")}'", True))
                                    If String.IsNullOrWhiteSpace(chkOutFileID) = False Then
                                        chkOutFound = True
                                    End If
                                Catch ex As Exception
                                    WriteLogError(LogLocation.Client, ex)
                                Finally
                                    If sqlDB IsNot Nothing Then
                                        sqlDB.closeConnection()
                                    End If
                                End Try

                                ' A LiteDB record is added only when the CHECKOUT_FILEFOLDER call
                                ' succeeds. The server's modified date is written only if no
                                ' checkout row existed before that call.
                                If PrepareDocumentToLoad(strFileId) Then
                                    If blnTraceOn Then
                                        WriteLog("PrepareDocumentToLoad successful")
                                    End If
                                    If chkOutFound = False Then UpdateModifiedDate(strFileId, strSourceFile)
                                    ' The content hash is stored with the record as hex text, in
                                    ' the same form that SaveDocumentToDB sends to the server.
                                    Dim hash = GetHash(document)
                                    ' The lock state at this moment decides IsOpen on the new
                                    ' record.
                                    If IsFileLocked(strSourceFile) Then
                                        AddProcessList(strSourceFile, strFileId, fileName, ProcessID, True, hash)
                                        If blnTraceOn Then
                                            WriteLog("Add File entry to liteDB with FileOpen=True")
                                        End If
                                    Else
                                        AddProcessList(strSourceFile, strFileId, fileName, ProcessID, False, hash)
                                        If blnTraceOn Then
                                            WriteLog("Add File entry to liteDB with FileOpen=False")
                                        End If
                                    End If
                                Else
                                    If blnTraceOn Then WriteLog("PrepareDocumentToLoad Failed")
                                End If
                                document = Nothing
                            End If
                            If blnTraceOn Then
                                WriteLog("Finished processing....")
                            End If

                        End If
                        ' Checkout-path files always leave here, so they never reach the code
                        ' after the loop.
                        Exit Sub
                    Catch ex As Exception
                        WriteLogError(LogLocation.Client, ex)
                    End Try
                    ' Reached only after an exception in the checkout branch has been logged.
                    If blnTraceOn Then WriteLog("Nothing happened")
                    Exit Sub
                Else
                    ' Any path outside the checkout folder is handled as a file saved into the
                    ' watched save location.
                    If blnTraceOn Then
                        WriteLog($"File detected at Save To Melranex location: {strSourceFile}")
                    End If
                    If getFile IsNot Nothing Then
                        If blnTraceOn Then
                            WriteLog("Start processing SaveToMelranex....File exists in LiteDB")
                        End If
                        ' A record with a file ID leaves the loop and goes on to the upload step
                        ' below.
                        If getFile.FileID IsNot Nothing AndAlso getFile.FileID.ToString <> "" Then
                            Exit While
                        Else
                            liteDB.DeleteByFilePath(strSourceFile)
                            If blnTraceOn Then
                                WriteLog($"FileID not found in liteDB")
                            End If
                        End If
                    Else
                        Exit While
                    End If
                End If
            End While
            ' A known file in the save location is uploaded only while it is locked. Unlike the
            ' checkout branch, its extension plays no part here.
            If getFile IsNot Nothing Then
                'Saved file with MSOffice or other Editor =========================================================
                If IsFileLocked(strSourceFile) = False Then
                    If blnTraceOn Then
                        WriteLog("File is not locked. Exit")
                    End If
                    Exit Sub
                Else
                    ' The file ID is checked against the download list to skip writes caused by a
                    ' download.
                    If downloadFileList.Contains(getFile.FileID, StringComparer.OrdinalIgnoreCase) Then
                        If blnTraceOn Then WriteLog("File exits in download file list. Exit")
                        Exit Sub
                    End If
                    Dim prevModified = getFile.LastModified

                    ' The same hundredth-of-a-second comparison as in the checkout branch drops
                    ' repeated events for one write.
                    If Format(getFile.LastModified, "MM-dd-yyyy h:mm:ss.ff tt").ToString <> Format(File.GetLastWriteTime(strSourceFile), "MM-dd-yyyy h:mm:ss.ff tt").ToString Then
                        If blnTraceOn Then
                            WriteLog("File last modified date has changed")
                        End If
                        getFile.LastModified = File.GetLastWriteTime(strSourceFile)
                        liteDB.SaveRecord(getFile)
                    Else
                        Exit Sub
                    End If

                    Task.Run(Sub() SavePopup)
                    'Upadte to server
                    Dim document = GetBytesFromFile(strSourceFile)
                    If Not document Is Nothing Then
                        If blnTraceOn Then
                            WriteLog($"Before SaveDocumentToDB")
                        End If
                        Try
                            ' On failure the old timestamp is restored, and the rethrown error is
                            ' logged by the outer Catch.
                            SaveDocumentToDB(getFile.FileID, document)
                        Catch
                            getFile.LastModified = prevModified
                            liteDB.SaveRecord(getFile)
                            Throw
                        End Try
                        If blnTraceOn Then
                            WriteLog($"After SaveDocumentToDB")
                        End If
                        document = Nothing
                    End If
                    If blnTraceOn Then
                        WriteLog("Finished processing SaveToMelranex....")
                    End If
                End If
            Else
                ' An unknown file in the save location is offered for import.
                If blnTraceOn Then
                    WriteLog($"Start processing SaveToMelranex....File not exists in LiteDB")
                End If
                Try
                    Dim dlgCancel As DialogResult = DialogResult.None
                    Dim fileID_Mod As String = ""
                    Dim fileName As String = ""
                    ' Invoke runs the dialog on the UI thread and waits for it, so dlgCancel,
                    ' fileID_Mod and fileName are set before the next line. The add, remove and
                    ' import-delete controls are hidden so that only this one file is imported.
                    objMain.Invoke(Sub()
                                       Dim importConfirm = New frmAddFileFolder(frmAddFileFolder.ImportFrom.DropFolder, "")
                                       importConfirm.ShowInTaskbar = True
                                       importConfirm.chkImportDelete.Visible = False
                                       importConfirm.btnAdd.Visible = False
                                       importConfirm.btnRemove.Visible = False
                                       Dim arrNewPath As New ArrayList
                                       arrNewPath.Add(strSourceFile)
                                       importConfirm.AddFileFolder(arrNewPath, Nothing)
                                       importConfirm.arrImpFilesFolders.AddRange(arrNewPath)
                                       importConfirm.TopMost = True
                                       dlgCancel = importConfirm.ShowDialog()
                                       fileID_Mod = importConfirm.LastImportFileID
                                       fileName = importConfirm.LastImportFileName
                                       importConfirm.Dispose()
                                   End Sub)

                    If dlgCancel = DialogResult.OK Then
                        If blnTraceOn Then
                            WriteLog($"File imported successfully: { fileName}")
                        End If

                        ' And evaluates both sides. Visual Basic string comparison treats Nothing
                        ' as an empty string, so a missing ID simply makes the test False.
                        If fileID_Mod IsNot Nothing And fileID_Mod <> "" Then
                            ' When the file is not open in an editor, the imported local copy is
                            ' deleted and the tab page is refreshed later through BeginInvoke.
                            If IsFileLocked(strSourceFile) = False Then
                                objMain.BeginInvoke(Sub() objMain.FillTabPage())
                                If File.Exists(strSourceFile) Then
                                    File.Delete(strSourceFile)
                                End If
                                If blnTraceOn Then WriteLog("File is not locked, exit after Import ")
                                Exit Sub
                            Else
                                ' When the file is still open, it is checked out and tracked with
                                ' IsOpen True, so later saves of it take the known-file upload
                                ' path.
                                Dim document = GetBytesFromFile(strSourceFile)
                                If Not document Is Nothing Then
                                    If blnTraceOn Then
                                        WriteLog("Start PrepareDocumentToLoad")
                                    End If
                                    If PrepareDocumentToLoad(fileID_Mod) Then
                                        If blnTraceOn Then
                                            WriteLog("After PrepareDocumentToLoad")
                                        End If
                                        'Update Modified Date
                                        UpdateModifiedDate(fileID_Mod, strSourceFile)
                                        Dim hash = GetHash(document)
                                        AddProcessList(strSourceFile, fileID_Mod, fileName, ProcessID, True, hash)
                                        If blnTraceOn Then
                                            WriteLog("Add File entry to liteDB ")
                                        End If
                                        objMain.BeginInvoke(Sub() objMain.FillTabPage())
                                    End If
                                    document = Nothing
                                End If
                            End If
                        End If
                    Else
                        ' If the import is not confirmed, an unlocked file goes to the recycle bin
                        ' and a locked file is left where it is.
                        If File.Exists(strSourceFile) Then
                            If blnTraceOn Then
                                WriteLog("File import canceled,move file to recyclebin ")
                            End If
                            If IsFileLocked(strSourceFile) = False Then
                                SHFileOperation.MoveToRecycleBinSuppress(strSourceFile)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    WriteLogError(LogLocation.Client, ex)
                End Try
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the file's current last-write time into CHECKOUTFILELIST.MODIFIED to the millisecond
    ''' (".fff"), which is finer than the ".ff" used by the local comparisons. Nothing is written if
    ''' the file is gone, and errors are logged, not thrown.
    ''' </summary>
    Private Sub UpdateModifiedDate(fileId As String, filePath As String)
        Dim sqlDB As clsSQLDBOperation = Nothing
        Try
            sqlDB = New clsSQLDBOperation(connectionString)
            If File.Exists(filePath) Then
                sqlDB.cmdExecuteNonQuery($"UPDATE CHECKOUTFILELIST SET MODIFIED ='{Format(File.GetLastWriteTime(filePath), "MM-dd-yyyy h:mm:ss.fff tt")}' WHERE FILEID ='{Replace(fileId, "'", "''")}'", Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        Finally
            If sqlDB IsNot Nothing Then
                sqlDB.closeConnection()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Calls CHECKOUT_FILEFOLDER with INIT = 1, FFID and USERID. Parameter names and values sit in
    ''' two lists matched by index. The function returns True on success and False after logging any
    ''' exception.
    ''' </summary>
    Private Function PrepareDocumentToLoad(FileID As String) As Boolean
        Dim storedProcedureList As New ArrayList
        Dim storedProcedureParameters As New ArrayList
        Dim sqlDB As clsSQLDBOperation = Nothing
        Try
            storedProcedureList.Add("INIT") : storedProcedureParameters.Add(1)
            storedProcedureList.Add("FFID") : storedProcedureParameters.Add(FileID)
            storedProcedureList.Add("USERID") : storedProcedureParameters.Add(strUserId)

            sqlDB = New clsSQLDBOperation(connectionString)
            sqlDB.storeProcedureNonQuery("CHECKOUT_FILEFOLDER", storedProcedureList, storedProcedureParameters)
            Return True
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Return False
        Finally
            storedProcedureList = Nothing : storedProcedureParameters = Nothing
            If sqlDB IsNot Nothing Then
                sqlDB.closeConnection()
            End If
        End Try
    End Function
    'Save document to DB
    Private Sub SaveDocumentToDB(FileID As String, docBytes As Byte())
        ' Failures are logged and rethrown, so the caller can tell whether the upload
        ' happened.
        Dim storedProcedureList As New ArrayList
        ' Names and values are paired by position, so both lists must be appended in the same
        ' order.
        Dim storedProcedureParameters As New ArrayList
        Dim sqlDB As clsSQLDBOperation = Nothing
        Try
            storedProcedureList.Add("FID") : storedProcedureParameters.Add(FileID)
            storedProcedureList.Add("DOCUMENT") : storedProcedureParameters.Add(docBytes)
            ' The hash is computed here from the same bytes being sent, so the server receives a
            ' hash that matches the uploaded content.
            storedProcedureList.Add("HASCODEB") : storedProcedureParameters.Add(GetHash(docBytes))

            sqlDB = New clsSQLDBOperation(connectionString)
            sqlDB.storeProcedureNonQuery("AUTOSAVEDOCUMENT", storedProcedureList, storedProcedureParameters)
            ' Only the local parameter is cleared here; the caller's array reference is not
            ' affected.
            docBytes = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Throw
        Finally
            storedProcedureList = Nothing : storedProcedureParameters = Nothing
            If sqlDB IsNot Nothing Then
                sqlDB.closeConnection()
            End If
        End Try
    End Sub
    'Add record of checkout file to liteDB
    Private Sub AddProcessList(filePath As String, fileId As String, fileName As String, processID As Integer, isFileOpen As Boolean, hashCode As Byte())
        ' Builds the record with the current Windows user's SID and the hash as hex without dashes
        ' (bytes 0A, FF give "0AFF"). LastModified is read from disk, so the next event sees the
        ' file as unchanged until it is written again. Errors are logged, so a failed save leaves
        ' no record and the next event treats the file as unknown.
        Try
            Dim fileProcess As New FileProcess With {
                .ProcessID = processID,
                .FilePath = filePath,
                .SID = Security.Principal.WindowsIdentity.GetCurrent().User.Value,
                .FileID = fileId,
                .FileName = fileName,
                .IsOpen = isFileOpen,
                .HashCodeB = BitConverter.ToString(hashCode).Replace("-", ""),
                .LastModified = File.GetLastWriteTime(filePath)
            }
            If liteDB Is Nothing Then
                liteDB = New LiteDBOperation
            End If
            liteDB.SaveRecord(fileProcess)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    'Show popup saving
    Private Sub SavePopup()
        ' Shows frmSaving and calls DoEvents once so the form can paint. It then keeps the form up
        ' for two 1000 ms sleeps, about 2 seconds, before closing and disposing it.
        Try
            Dim savingPopup As New frmSaving
            savingPopup.Show()
            Application.DoEvents()
            For i = 0 To 1
                Thread.Sleep(1000)
            Next
            savingPopup.Close()
            savingPopup.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
