' Handles the database and file-server side of moving, copying and importing documents, one row of
' the shared dsFile "Container" table at a time. Socket screens a row and hands it either to
' SocketForImport, which uploads the file, or to SocketForCutCopy, which sends a cut or copy
' command; both go over the shared mySocket client connection and target strDestPath and the new
' id in strMaxFileID. DeleteFileFromSource removes a moved row's container record and gathers
' parent folder ids into the shared arrDeleteFolderList. DeleteFolderFromSouce and
' DeleteFromSrc_Rollback later delete the folder records for those ids. The flags blnImport,
' blnDragOrCopy, blnFlagDragCopy, strCutorCopy and blnOuttoIn must be set before these calls,
' because they pick the branch taken in each method.
Option Strict Off
Option Explicit On
Imports ZenriMex
Imports DevExpress.XtraEditors
Imports System.IO
Imports DevExpress.Docsvault.Scan
Imports System.Data
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.WIN32Exception
Imports System.Text
Imports System.Net.Sockets

Namespace Global.ZenleRex
Partial Public Class clsFile

    ''' <summary>
    ''' Deletes the folder records gathered in arrDeleteFolderList after a move, but never for
    ''' imports. Every entry except the last is deleted without a check. The last entry is deleted
    ''' only when the moved row's parent folder holds no container files and no child folders. Any
    ''' failure is logged, shown if Show_Error is set, and rethrown.
    ''' </summary>
    Public Shared Sub DeleteFromSrc_Rollback(ByVal myRow As DataRow)
        Try
            If blnImport = False Then
                ' A drag where blnFlagDragCopy is False counts as a move. A drag with
                ' blnFlagDragCopy True reaches none of the deletes below.
                If blnDragOrCopy Then
                    If blnDragOrCopy = True And blnFlagDragCopy = False Then

                        ' The key is the name of the directory holding SFilePath; for
                        ' \Root\FD12\FL34 the key is FD12. An existing entry is flagged "TRUE",
                        ' and a missing key is not added.
                        If htTabCollection.ContainsKey(IO.Path.GetFileName(IO.Path.GetDirectoryName(myRow("SFilePath")))) Then
                            htTabCollection(IO.Path.GetFileName(IO.Path.GetDirectoryName(myRow("SFilePath")))) = "TRUE"
                        End If
                        If blnOuttoIn = False Then
                            If Not arrDeleteFolderList Is Nothing Then
                                Dim j As Int16
                                ' The upper bound is Count - 2, so this loop skips the final
                                ' entry, which is handled separately further down. Each id loses
                                ' its FOLDERSTRUCTURE, FOLDERPROFILE and audittrail rows.
                                For j = 0 To arrDeleteFolderList.Count - 2
                                    ' The empty Catch lets one failing id be skipped without
                                    ' stopping the deletes for the remaining ids.
                                    Try
                                        If arrDeleteFolderList(j).ToString <> "" Then
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" & Replace(arrDeleteFolderList(j).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" & Replace(arrDeleteFolderList(j).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" & Replace(arrDeleteFolderList(j).ToString, "'", "''") & "'", Nothing, Nothing)
                                        End If
                                    Catch ex As Exception
                                    End Try

                                Next
                                If (arrDeleteFolderList.Count > 0) Then
                                    If (arrDeleteFolderList.Item(arrDeleteFolderList.Count - 1) <> "") Then
                                        Dim strFileid, strSplitNew() As String
                                        Dim strParentFolderID As String
                                        strFileid = myRow("SFilepath")
                                        strSplitNew = strFileid.Split("\")
                                        ' Works out the parent folder from the last path segment.
                                        ' For \Root\FD12\FL34 the segment FL34 is a file, so the
                                        ' parent is FD12. For \Root\FD12 the folder FD12 is its
                                        ' own parent. A last segment shorter than two characters
                                        ' throws, and the outer Catch logs and rethrows it.
                                        If strSplitNew(strSplitNew.Length - 1).Substring(0, 2) = "FL" Then
                                            strParentFolderID = strSplitNew(strSplitNew.Length - 2)
                                        ElseIf strSplitNew(strSplitNew.Length - 1).Substring(0, 2) = "FD" Then
                                            strParentFolderID = strSplitNew(strSplitNew.Length - 1)
                                        End If

                                        ' Keeps the last folder while anything still refers to it,
                                        ' either files in container or child folders in
                                        ' folderstructure. Exit Sub here also skips the clearing
                                        ' of arrFolderList below.
                                        If (objDB.cmdExecuteScalar("select count(fileid) from container where folderid='" & Replace(strParentFolderID, "'", "''") & "'", False) > 0) OrElse objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderheader='" & Replace(strParentFolderID, "'", "''") & "'", False) > 0 Then
                                            Exit Sub
                                        Else
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" & Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" & Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" & Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") & "'", Nothing, Nothing)
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Same cleanup as the drag branch, for a Cut driven from the clipboard. A Copy
                    ' leaves the source folders alone.
                    If strCutorCopy = "Cut" Then
                        ' With Option Strict Off, the field value is compared late-bound, so an
                        ' empty SFilePath skips the tab flag.
                        If (myRow("SFilePath") <> "") = True Then
                            If htTabCollection.ContainsKey(IO.Path.GetFileName(IO.Path.GetDirectoryName(myRow("SFilePath")))) Then
                                htTabCollection(IO.Path.GetFileName(IO.Path.GetDirectoryName(myRow("SFilePath")))) = "TRUE"

                            End If
                        End If
                        If blnOuttoIn = False Then

                            If Not arrDeleteFolderList Is Nothing Then
                                Dim j As Int16
                                ' As in the drag branch, all but the final entry are deleted here,
                                ' and failures are swallowed per id.
                                For j = 0 To arrDeleteFolderList.Count - 2
                                    Try
                                        If arrDeleteFolderList(j).ToString <> "" Then
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" & Replace(arrDeleteFolderList(j).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" & Replace(arrDeleteFolderList(j).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" & Replace(arrDeleteFolderList(j).ToString, "'", "''") & "'", Nothing, Nothing)
                                        End If
                                    Catch ex As Exception

                                    End Try

                                Next

                                If (arrDeleteFolderList.Count > 0) Then
                                    If (arrDeleteFolderList.Item(arrDeleteFolderList.Count - 1) <> "") Then
                                        Dim strFileid, strSplitNew() As String
                                        Dim strParentFolderID As String
                                        strFileid = myRow("SFilepath")
                                        strSplitNew = strFileid.Split("\")
                                        ' Same FL/FD parent derivation as above, on the same row.
                                        If strSplitNew(strSplitNew.Length - 1).Substring(0, 2) = "FL" Then
                                            strParentFolderID = strSplitNew(strSplitNew.Length - 2)
                                        ElseIf strSplitNew(strSplitNew.Length - 1).Substring(0, 2) = "FD" Then
                                            strParentFolderID = strSplitNew(strSplitNew.Length - 1)
                                        End If

                                        ' Deletes the final folder's records only when its parent
                                        ' folder is now empty of both files and subfolders.
                                        If (objDB.cmdExecuteScalar("select count(fileid) from container where folderid='" & Replace(strParentFolderID, "'", "''") & "'", False) > 0) OrElse objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderheader='" & Replace(strParentFolderID, "'", "''") & "'", False) > 0 Then
                                            Exit Sub
                                        Else
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" & Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" & Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") & "'", Nothing, Nothing)
                                            objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" & Replace(arrDeleteFolderList(arrDeleteFolderList.Count - 1).ToString, "'", "''") & "'", Nothing, Nothing)
                                        End If

                                    End If
                                End If

                            End If
                        End If

                    End If


                End If

                ' Only arrFolderList is cleared. arrDeleteFolderList keeps its entries until
                ' DeleteFileFromSource resets it at index 0.
                arrFolderList.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)

            Throw ex
        End Try

    End Sub

 


    Private Sub RollBackTransaction(ByVal intIndex As Integer)

        Try

        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' Deletes the folder records for every entry in arrDeleteFolderList, including the last.
    ''' Unlike DeleteFromSrc_Rollback, there is no check for remaining files or subfolders.
    ''' </summary>
    Private Shared Sub DeleteFolderFromSouce()

        Try
            Dim bytes(512) As Byte

            Dim strFolderPhysicalPath As String
            Dim iIncr As Int16
            For iIncr = 0 To arrDeleteFolderList.Count - 1
                strFolderPhysicalPath = System.Text.Encoding.ASCII.GetString(bytes)
                ' A failure on one id is swallowed so the loop goes on to the next entry. Empty
                ' entries are skipped.
                Try
                    If arrDeleteFolderList(iIncr).ToString <> "" Then
                        objDB.cmdExecuteNonQuery("Delete from FOLDERSTRUCTURE where folderid ='" & Replace(arrDeleteFolderList(iIncr).ToString, "'", "''") & "'", Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("Delete from FOLDERPROFILE where folderid ='" & Replace(arrDeleteFolderList(iIncr).ToString, "'", "''") & "'", Nothing, Nothing)
                        objDB.cmdExecuteNonQuery("delete from audittrail where fileid='" & Replace(arrDeleteFolderList(iIncr).ToString, "'", "''") & "'", Nothing, Nothing)
                    End If
                Catch ex As Exception

                End Try

            Next

            ' Clears arrFolderList, not arrDeleteFolderList, so the gathered ids stay until the
            ' next batch starts at index 0.
            arrFolderList.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)

            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Removes the container record for row intIndex after its content has been moved. It also
    ''' records the row's source path in INDEX_DELETE and adds the row's parent folder id to
    ''' arrDeleteFolderList for later folder cleanup. Errors are logged and rethrown.
    ''' </summary>
    Private Shared Sub DeleteFileFromSource(ByVal intIndex As Integer)

        ' 22/12/2008     Delete the Source File .
        Try

            ' Delete the Source
            Dim strsplitnew() As String
            Dim strStreamSource, strParentFolderId As String

            ' When a new id exists, rows whose LinkTo pointed at the old FileID are repointed to
            ' it and their checkout is cleared. Task documents are repointed as well, so these
            ' references survive the delete below.
            If strMaxFileID <> Nothing Then
                objDB.cmdExecuteNonQuery("Update Container Set checkoutflg='0',checkoutby=Null, LinkTo ='" & Replace(strMaxFileID.Trim, "'", "''") & "' where LinkTo ='" & Replace(dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString, "'", "''") & "'", Nothing, Nothing)
                objDB.cmdExecuteNonQuery("Update TaskDocuments set Fileid='" & Replace(strMaxFileID.Trim, "'", "''") & "' where Fileid='" & Replace(dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString, "'", "''") & "'", Nothing, Nothing)
            End If

            ' The source path is queued in INDEX_DELETE before the container row is deleted, while
            ' the dsFile row still supplies it.
            objDB.cmdExecuteNonQuery("Insert into  INDEX_DELETE VALUES('" & Replace(dsFile.Tables("Container").Rows(intIndex).Item("SFilePath").ToString, "'", "''") & "')", Nothing, Nothing)


            objDB.cmdExecuteNonQuery("Delete from container where fileid ='" & Replace(dsFile.Tables("Container").Rows(intIndex).Item("FileID").ToString, "'", "''") & "'", Nothing, Nothing)

            ' Index 0 marks the start of a batch. It starts a new list, so folder ids from an
            ' earlier batch are not deleted again.
            If intIndex = 0 Then
                arrDeleteFolderList = New ArrayList()
            End If

            ' Rows whose ParentFolderPath is "\File" or empty contribute no folder id.
            If dsFile.Tables("Container").Rows(intIndex).Item("ParentFolderPath") <> "\File" And dsFile.Tables("Container").Rows(intIndex).Item("ParentFolderPath") <> "" Then
                strStreamSource = dsFile.Tables("Container").Rows(intIndex).Item("SFilepath")
                strsplitnew = strStreamSource.Split("\")
                ' Same FL/FD rule as in the rollback: a file path yields its parent segment, and a
                ' folder path yields its own last segment.
                If strsplitnew(strsplitnew.Length - 1).Substring(0, 2) = "FL" Then
                    strParentFolderId = strsplitnew(strsplitnew.Length - 2)
                ElseIf strsplitnew(strsplitnew.Length - 1).Substring(0, 2) = "FD" Then
                    strParentFolderId = strsplitnew(strsplitnew.Length - 1)
                End If

                ' Only ids that exist in folderstructure are added, and each id is added once even
                ' when several rows share a parent.
                If (objDB.cmdExecuteScalar("select count(folderid) from folderstructure where folderid='" & Replace(strParentFolderId, "'", "''") & "'", False) > 0) = True Then
                    If arrDeleteFolderList.Contains(strParentFolderId) = False Then
                        arrDeleteFolderList.Add(strParentFolderId)
                    End If
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)

            Throw ex
        End Try

    End Sub
   
    ''' <summary>
    ''' Decides how row intIndex is transferred and returns whether the transfer succeeded. Shortcut
    ''' (.lnk) file names are reported as done without any transfer. On an exception the error is
    ''' logged and the function falls through, returning the default False.
    ''' </summary>
    Private Shared Function Socket(ByVal intIndex As Integer) As Boolean ' WithSocket
        Try
            If Path.GetExtension(dsFile.Tables("Container").Rows(intIndex).Item("FileName").ToString).ToLower = ".lnk" Then
                Return True
            Else

                ' Imports and scans read a local file, so a file that another process holds open
                ' stops the transfer with a message before anything is sent.
                If blnImport = True Or blnScan Then
                    If dsFile.Tables("Container").Rows(intIndex).Item("SFilePath").ToString <> "" Then
                        If IsFileOpen(dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")) Then
                            XtraMessageBox.Show(objMain, Message("A104"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        End If
                    End If

                    If SocketForImport(intIndex) Then
                        Return True
                    Else
                        Return False
                    End If

                Else
                    ' Any other case is a cut or copy between stored locations.
                    If SocketForCutCopy(intIndex) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Uploads row intIndex through mySocket. Returns False when the socket is down, the name has a
    ''' forbidden character, the upload fails or an exception is caught. Returns True for an empty
    ''' file name without uploading anything.
    ''' </summary>
    Private Shared Function SocketForImport(ByVal intIndex As Integer) As Boolean

        Try
            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                blnsocketConnect = True
                Dim strFileName As String
                strFileName = dsFile.Tables("Container").Rows(intIndex).Item("FileName").ToString
                If Not strFileName.ToString = "" Then
                    ' Names without a dot skip the character check and send no extension.
                    If InStr(strFileName.ToString, ".") <> 0 Then
                        If Checkstring(strFileName.ToString, "\/:*?<>|") = True Then '\/:*?<>| 
                            XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return False
                        Else
                            ' The message is "UPL5", the new id plus the original extension, then
                            ' ">"-separated size and destination. For strMaxFileID X and
                            ' report.doc of size 2048 it reads UPL5X.doc>2048>{strDestPath}>.
                            mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strMaxFileID.ToString & strFileName.Substring(strFileName.LastIndexOf(".")) & ">" & dsFile.Tables("Container").Rows(intIndex).Item("filesize") & ">" & strDestPath & ">")
                        End If
                    Else
                        mySocket.SendMessage(mySocket.clientsocket, "UPL5" & strMaxFileID.ToString & ">" & dsFile.Tables("Container").Rows(intIndex).Item("filesize") & ">" & strDestPath & ">")
                    End If
                    ' The upload reads its source from strSourcePhysicalPath, so this field must
                    ' be set before uploadfile is called.
                    mySocket.strSourcePhysicalPath = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")

                    If mySocket.uploadfile Then

                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                Return False

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MsgBox(ex.ToString)
            Return False
        Finally

        End Try
    End Function

     
    ''' <summary>
    ''' Returns True when strPath cannot be opened for reading, which happens when another process
    ''' holds the file, and False otherwise, including when the file does not exist. Any exception
    ''' during the open counts as "open".
    ''' </summary>
    Public Shared Function IsFileOpen(ByVal strPath As String) As Boolean
        Dim objStream As FileStream
        Try
            ' PDFs are opened through the Visual Basic file-number API with a read lock, and the
            ' handle is closed right away.
            If strPath.ToLower.EndsWith(".pdf") Then
                Dim intFileHandle As Integer
                intFileHandle = FreeFile()

                If (File.Exists(strPath)) Then
                    FileOpen(intFileHandle, strPath, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
                    FileClose(intFileHandle)
                End If
                Return False
            Else
                ' A ".lnk" suffix is removed so the test runs on the path without it, for example
                ' C:\a\b.pdf.lnk becomes C:\a\b.pdf.
                If VB.Right(strPath, 4) = ".lnk" Then
                    strPath = strPath.Substring(0, strPath.LastIndexOf("."))
                End If
                If File.Exists(strPath) Then

                    objStream = New FileStream(strPath, FileMode.Open, FileAccess.Read)
                    objStream.Close()
                End If
                Return False
            End If

        Catch ex As Exception
            If Show_Error = True And objStream IsNot Nothing Then
                objStream.Close()
            End If
            Return True
        Finally
            ' Runs for every PDF path, whether the test passed or failed, and resets the viewer
            ' control on the main form.
            If strPath.ToLower.EndsWith(".pdf") Then
                objMain.AxVSPDFEditmain.[New]()
            End If

        End Try
       
    End Function
   

    ''' <summary>
    ''' Sends a cut or copy command for row intIndex and waits for the server's reply. Returns True
    ''' only when RecevieMessage succeeds. A missing connection shows a message and returns False,
    ''' and so does a forbidden character in the extension.
    ''' </summary>
    Private Shared Function SocketForCutCopy(ByVal intIndex As Integer) As Boolean

        Try
            Dim strFilePath, strFileName As String
            strFileName = dsFile.Tables("Container").Rows(intIndex).Item("filename")
            strFilePath = dsFile.Tables("Container").Rows(intIndex).Item("SFilePath")

            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                blnsocketConnect = True
                ' The dot is looked for in the source path, but the extension check below uses the
                ' file name. If the file name has no dot, Substring(-1) throws and the Catch
                ' returns False.
                If InStr(strFilePath.Trim, ".") <> 0 Then
                    ' Only the text from the last dot of the file name is checked, for the
                    ' characters ? \ / * < > |.
                    If InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "?") = 0 AndAlso _
                    InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "\") = 0 AndAlso _
                    InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "/") = 0 AndAlso _
                    InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "*") = 0 AndAlso _
                    InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "<") = 0 AndAlso _
                    InStr(strFileName.Substring(strFileName.LastIndexOf(".")), ">") = 0 AndAlso _
                    InStr(strFileName.Substring(strFileName.LastIndexOf(".")), "|") = 0 Then

                        ' Cut is tested first, and GoTo jumps past the Copy test, so a row that
                        ' matches both sends only CUT5. The target is
                        ' strDestPath\{strMaxFileID}{extension of the source path}.
                        If (blnDragOrCopy AndAlso blnFlagDragCopy = False) OrElse (strCutorCopy = "Cut") Then
                            mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strFilePath & ">" & strDestPath & "\" & strMaxFileID & strFilePath.ToString.Substring(strFilePath.LastIndexOf(".")) & ">")
                            GoTo label
                        End If
                        If (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse (strCutorCopy = "Copy") Then
                            mySocket.SendMessage(mySocket.clientsocket, "COP5" & strFilePath & ">" & strDestPath & "\" & strMaxFileID & strFilePath.ToString.Substring(strFilePath.LastIndexOf(".")) & ">")
                            GoTo label
                        End If
                    Else
                        XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                Else
                    ' A path without a dot names a stored item by its last segment. FL items are
                    ' sent with the new id appended to the destination, and FD folders with the
                    ' destination folder alone. Other prefixes send nothing.
                    If (blnDragOrCopy AndAlso blnFlagDragCopy = False) OrElse (strCutorCopy = "Cut") Then
                        If strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FL" Then
                            mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strFilePath & ">" & strDestPath & "\" & strMaxFileID & ">")
                        ElseIf strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FD" Then
                            mySocket.SendMessage(mySocket.clientsocket, "CUT5" & strFilePath & ">" & strDestPath & ">")
                        End If

                        GoTo label
                    End If
                    If (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse (strCutorCopy = "Copy") Then
                        If strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FL" Then
                            mySocket.SendMessage(mySocket.clientsocket, "COP5" & strFilePath & ">" & strDestPath & "\" & strMaxFileID & ">")
                        ElseIf strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1, 2) = "FD" Then
                            mySocket.SendMessage(mySocket.clientsocket, "COP5" & strFilePath & ">" & strDestPath & ">")
                        End If
                    End If
                End If
' Reached after any command, and also when neither the cut nor the copy conditions matched. In
' that last case the code still waits for a server reply even though nothing was sent.
label:
                If mySocket.RecevieMessage Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' The no-connection case is reported here as an error. SocketForImport returns
                ' False silently in the same situation.
                XtraMessageBox.Show(Message("A66"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Return False
        Finally

        End Try

    End Function

   

End Class

End Namespace
