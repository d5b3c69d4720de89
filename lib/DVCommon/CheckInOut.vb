Imports System.IO
Imports System.Xml

' The local side of checking documents out and in, shared by the client and the import library
' (002) its add-ins load: the check-out folder, the read-only copies opened to view, the cleanup.
Partial Module ModMain

    ''' <summary>
    ''' The check-out folder a user setting names, made ready to take files: environment variables
    ''' in it stand for their values (%UserProfile% for the user's home also where the system has
    ''' no such variable), it ends with a separator and exists. The user's setting (CHECKOUTPATH)
    ''' is set to that folder, as the check-in and the client's other readers take it as it is.
    ''' "" when no folder is named or it cannot be made.
    ''' </summary>
    Public Function SetChekoutPath(ByVal strPath As Object) As String
        Try
            Dim strFolder As String = If(strPath Is Nothing OrElse IsDBNull(strPath), "", CStr(strPath).Trim())
            If strFolder = "" Then Return ""
            strFolder = ExpandUserFolder(strFolder)
            If Not strFolder.EndsWith("\") AndAlso Not strFolder.EndsWith("/") Then strFolder &= Path.DirectorySeparatorChar
            Directory.CreateDirectory(strFolder)
            If strFolder <> CStr(strPath) Then objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH, strFolder)
            Return strFolder
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return ""
        End Try
    End Function

    ''' <summary>A folder named in a user setting with its environment variables expanded (%UserProfile% for the user's home also where the system has no such variable).</summary>
    Public Function ExpandUserFolder(ByVal strFolder As String) As String
        Return Environment.ExpandEnvironmentVariables(System.Text.RegularExpressions.Regex.Replace(strFolder, "%userprofile%", Environment.GetFolderPath(Environment.SpecialFolder.UserProfile).Replace("$", "$$"), System.Text.RegularExpressions.RegexOptions.IgnoreCase))
    End Function

    ''' <summary>Records a read-only copy of a document, to be deleted by CleanReadOnlyFiles once it is closed.</summary>
    Public Sub AddRODeleteXML(ByVal strLocalPath As String)
        AddToList(ListFile("ReadOnlyFiles.xml"), strLocalPath, strLocalPath)
    End Sub

    ''' <summary>
    ''' Deletes the read-only copies recorded by AddRODeleteXML; one still open (it cannot be
    ''' deleted yet) stays recorded for the next time.
    ''' </summary>
    Public Sub CleanReadOnlyFiles()
        Try
            SyncLock GetType(ModMain)
                Dim strFile As String = ListFile("ReadOnlyFiles.xml")
                If Not File.Exists(strFile) Then Exit Sub
                Dim doc As XmlDocument = LoadList(strFile)
                For Each node As XmlElement In doc.DocumentElement.SelectNodes("FILE")
                    Dim strLocal As String = node.GetAttribute("PATH")
                    Try
                        If File.Exists(strLocal) Then
                            File.SetAttributes(strLocal, FileAttributes.Normal)
                            File.Delete(strLocal)
                        End If
                        doc.DocumentElement.RemoveChild(node)
                    Catch ex As IOException
                        File.SetAttributes(strLocal, FileAttributes.ReadOnly)
                    End Try
                Next
                SaveList(doc, strFile)
            End SyncLock
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>Removes the folders left empty under the check-out folder (the folder itself stays).</summary>
    Public Sub RunDVCleanup(ByVal strFolder As String)
        Try
            If String.IsNullOrEmpty(strFolder) OrElse Not Directory.Exists(strFolder) Then Exit Sub
            For Each strSub As String In Directory.GetDirectories(strFolder)
                RunDVCleanup(strSub)
                If Directory.GetFileSystemEntries(strSub).Length = 0 Then Directory.Delete(strSub)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Module
