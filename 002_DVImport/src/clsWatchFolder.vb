''' <summary>
''' Watches documents checked out from Explorer's Open dialog: the local copy is recorded as the
''' document's checked-out copy, and each time the program that has it saves it, the vault's
''' content is updated from it (a check-in that overwrites and keeps the document checked out),
''' as the client does with the files in its check-out folder.
''' </summary>
Public Class clsWatchFolder
    Private ReadOnly watchers As New Dictionary(Of String, IO.FileSystemWatcher)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly pending As New Dictionary(Of String, Threading.Timer)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

    ''' <summary>strLocalPath: the checked-out copy; strIdPath: the document's id path ("FD..\FL...ext").</summary>
    Public Sub AddFileToWatcher(ByVal strLocalPath As String, ByVal strIdPath As String)
        Try
            Dim strId As String = IO.Path.GetFileNameWithoutExtension(strIdPath)
            DVCommon.ModMain.AddCheckOutXML(strId, strLocalPath)
            SyncLock watchers
                If watchers.ContainsKey(strLocalPath) Then watchers(strLocalPath).Dispose()
                Dim fsw As New IO.FileSystemWatcher(IO.Path.GetDirectoryName(strLocalPath), IO.Path.GetFileName(strLocalPath))
                fsw.NotifyFilter = IO.NotifyFilters.LastWrite Or IO.NotifyFilters.Size
                AddHandler fsw.Changed, Sub(s, e) Saved(strLocalPath, strId)
                fsw.EnableRaisingEvents = True
                watchers(strLocalPath) = fsw
            End SyncLock
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>A save raises several events: the update runs once the file has been quiet for a second.</summary>
    Private Sub Saved(ByVal strLocalPath As String, ByVal strId As String)
        SyncLock pending
            If pending.ContainsKey(strLocalPath) Then pending(strLocalPath).Dispose()
            pending(strLocalPath) = New Threading.Timer(Sub(state)
                                                            SyncLock pending
                                                                pending.Remove(strLocalPath)
                                                            End SyncLock
                                                            If context Is Nothing Then UpdateVault(strId) Else context.Post(Sub(x) UpdateVault(strId), Nothing)
                                                        End Sub, Nothing, 1000, Threading.Timeout.Infinite)
        End SyncLock
    End Sub

    Private Sub UpdateVault(ByVal strId As String)
        Try
            If Not ZenriMex.MainModule.IsCheckoutByMe(strId) Then Exit Sub
            Dim dt As DataTable = DVCommon.ModMain.objDB.cmdDataTable("SELECT FILEID AS ID, FILENAME AS NAME, LINKTO, NOTES, SECTIONID, FLAGID, CAST(NULL AS CHAR(10)) AS WFID, 0 AS NOTIFYOWNER, 0 AS NOTIFYUSER, CAST(NULL AS VARCHAR(10)) AS NOTIFYUSERLIST FROM CONTAINER WHERE FILEID=@FILEID", New ArrayList From {"FILEID"}, New ArrayList From {strId})
            If dt.Rows.Count = 0 Then Exit Sub
            Dim objCheckInCheckOut As New CLSCHECKINCHECKOUT(False)
            objCheckInCheckOut.SETCHECKINPARAMETER(False, False, True, False)
            ZenriMex.MainModule.blnCreateVersion = False
            ZenriMex.MainModule.strVersionNote = ""
            objCheckInCheckOut.CHECKIN(dt.Rows(0))
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
