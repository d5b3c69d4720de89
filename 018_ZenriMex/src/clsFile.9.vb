' Decides what happens when a file being added to a folder has the same name, compared without
' case, as a non-deleted file already stored there. DuplicateFile takes its path from the shared
' strDupFileMsg answer. With no answer or "Yes" it queries the container table, turns away
' checked-out, retained or linked files, checks overwrite and version rights, and may show the
' overwrite dialog. With "Yes All" it repeats the lookup without a dialog, and "No" and "Cancel"
' return at once. Results reach the caller through shared fields such as strMaxFileID,
' strMaxFileName, blnNo, blnBypass and blnKeepBoth, and through rows added to
' dsNotDoneFileFolders.
Option Strict Off
Imports System
Imports System.IO
Imports System.IO.File
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic
Imports DevExpress.XtraEditors
Imports Microsoft.Office.Interop
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports MelraNexApp.CustomProperty

Imports DV.BusinessLayer
Imports DV.BusinessLayer.DocuCustomData

Partial Public Class clsFile

    ''' <summary>
    ''' Shared across calls: set True when the destination grants neither overwrite nor version
    ''' rights, and False at the other two rights branches, so it keeps the value from the last call
    ''' that reached those checks.
    ''' </summary>
    Private Shared blnOWRights As Boolean 'Outlook Security

    ''' <summary>
    ''' Returns True when a matching file exists and has been handled, refused or answered. Returns
    ''' False when no match exists, or when the file was renamed for lack of rights. Any
    ''' strDupFileMsg value outside the listed ones reaches the end and yields False by default.
    ''' </summary>
    Private Shared Function DuplicateFile(ByVal strFilename As String, ByVal strFolderId As String, ByVal Index As Short, ByVal dr As DataRow) As Boolean

        Dim strSQL As String
        Dim dsFold As Data.DataSet = Nothing
        Dim drFile As DataRow
        Dim frmVerOverwriteObj As frmOverwrite = Nothing
        Dim Trantype As Boolean = False 'Transaction type shifted from OSS to SQL
        Dim blnPrivileges As Boolean
        Dim blnReadPrivileges As Boolean
        Try
            ' Uses the non-short-circuit Or, so both comparisons run; an empty answer is treated
            ' like "Yes".
            If strDupFileMsg = "" Or strDupFileMsg = "Yes" Then
                ' Single quotes are doubled in both the folder id and the upper-cased name before
                ' they are placed in the SQL text.
                strSQL = "SELECT FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG,LINKTO,DOCUMENTTYPE FROM CONTAINER WHERE FOLDERID ='" & Microsoft.VisualBasic.Strings.Replace(strFolderId, "'", "''") & "' AND FILEDELETEFLAG='N'  AND UPPER(FILENAME) = '" & Microsoft.VisualBasic.Strings.Replace(strFilename.ToUpper, "'", "''") & "'"
                dsFold = objDB.cmdDataset(strSQL)
                If dsFold.Tables(0).Rows.Count > 0 Then
                    ' Commits any open transaction so it does not stay open while rights are
                    ' checked and the dialog waits. Trantype tells Finally to begin a new one.
                    If objDB.blnTran = True Then
                        objDB.CommitTran()
                        Trantype = True
                    End If

                    ' Every branch in this loop body returns, so only the first matching row is
                    ' ever examined.
                    For Each drFile In dsFold.Tables(0).Rows
                        If drFile.Item("CHECKOUTFLG") = True Then
                            ' Setting "No" makes later calls in the same operation return True at
                            ' once, without a query.
                            strDupFileMsg = "No"
                            Dim drRow As DataRow = dsNotDoneFileFolders.Tables(0).NewRow
                            drRow(0) = drFile.Item("FILENAME")
                            drRow(1) = My.Resources.clsFile_FLNoOverrite     'File could not be versioned as it is Checked Out.
                            dsNotDoneFileFolders.Tables(0).Rows.Add(drRow)
                            blnNo = True
                            Return True
                        ElseIf drFile("DOCUMENTTYPE") = 1 OrElse drFile("DOCUMENTTYPE") = 2 Then
                            strDupFileMsg = "No"
                            Dim drRow As DataRow = dsNotDoneFileFolders.Tables(0).NewRow
                            drRow(0) = drFile.Item("FILENAME")
                            drRow(1) = My.Resources.clsFile_FLUnderRetention '"File could not be versioned as it is Retained."
                            dsNotDoneFileFolders.Tables(0).Rows.Add(drRow)
                            blnNo = True
                            Return True
                        ElseIf drFile("LINKTO") IsNot DBNull.Value AndAlso drFile("LINKTO").ToString().Trim() <> "" Then
                            strDupFileMsg = "No"
                            Dim drRow As DataRow = dsNotDoneFileFolders.Tables(0).NewRow
                            drRow(0) = drFile.Item("FILENAME")
                            drRow(1) = My.Resources.clsFile_DuplicateLink
                            dsNotDoneFileFolders.Tables(0).Rows.Add(drRow)
                            blnNo = True
                            Return True
                        Else

                            ' Both rights are checked against the existing file's own id. The
                            ' destination folder is checked separately further down.
                            blnPrivileges = FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, drFile("FILEID")) 'Outlook Security
                            blnReadPrivileges = FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, drFile("FILEID"))
                            If blnPrivileges = False AndAlso blnReadPrivileges = False Then
                                ' With neither right, the incoming row is given the name returned
                                ' by DBO.FILEMAXNAME. Returning False lets the caller add it as a
                                ' new file instead of a duplicate.
                                dr("FILENAME") = objDB.cmdExecuteScalar("SELECT DBO.FILEMAXNAME('" & strFilename.ToString.Replace("'", "''") & "','" & Microsoft.VisualBasic.Strings.Replace(strFolderId, "'", "''") & "'," & 1 & ")", False)
                                Return False
                            End If

                            'If keep select file extension = .MSG or .EML and Keep both in preference
                            'Code to automatically create version note depending on preference.
                            If (Path.GetExtension(strFilename).ToUpper = ".MSG" Or Path.GetExtension(strFilename).ToUpper = ".EML") And objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.AutomaticallyCreateVersionNotes, Nothing) = True Then
                                blnKeepBoth = True
                            Else
                                If blnnewver_silently = False Then
                                    ' Link files pass 0 as the third form argument and preselect
                                    ' option index 1.
                                    If Path.GetExtension(strFilename.ToString).ToUpper(Cl_En) = ".LNK" Then
                                        ' Index selects the incoming file's row in dsFile, whose
                                        ' FILESIZE is passed to the form.
                                        frmVerOverwriteObj = New frmOverwrite(drFile("FILEID"), , 0, dsFile.Tables("CONTAINER").Rows(Index)("FILESIZE"))
                                        frmVerOverwriteObj.rbtnVersion.SelectedIndex = 1
                                    Else
                                        frmVerOverwriteObj = New frmOverwrite(drFile("FILEID"), , , dsFile.Tables("CONTAINER").Rows(Index)("FILESIZE"))
                                    End If

                                    frmVerOverwriteObj.TopMost = True
                                End If

                                ' The destination id is the text after the last backslash, for
                                ' example "C:\a\F12" gives "F12". A path without a backslash gives
                                ' LastIndexOf -1, plus 1 is 0, so the whole string is used.
                                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1)) = False AndAlso FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1)) = False Then
                                    blnOWRights = True
                                    Dim drRow As DataRow = dsNotDoneFileFolders.Tables(0).NewRow
                                    drRow(0) = drFile.Item("FILENAME")
                                    drRow(1) = My.Resources.clsFile_Privileges '"Privileges have been revoked so you can't overwrite file"
                                    dsNotDoneFileFolders.Tables(0).Rows.Add(drRow)
                                    strDupFileMsg = "No"
                                    blnNo = True
                                    Return True
                                ElseIf blnPrivileges = False And blnReadPrivileges = True Then
                                    blnOWRights = False
                                    If blnnewver_silently = False Then
                                        frmVerOverwriteObj.rbtnVersion.SelectedIndex = 0
                                        frmVerOverwriteObj.rbtnVersion.Properties.Items(1).Enabled = False
                                        frmVerOverwriteObj.txtVersionNote.Properties.ReadOnly = False
                                    End If
                                ElseIf FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1)) = True Then
                                    blnOWRights = False
                                End If

                                'code to add KeepBoth option in  Drag and drop operation
                                If blnnewver_silently = False Then
                                    ' The dialog is modal over objMain. Its choices are read
                                    ' through shared state after it closes.
                                    frmVerOverwriteObj.ShowDialog(objMain)
                                Else
                                    ' Silent mode answers as if "Yes" had been chosen, creating a
                                    ' version rather than keeping both.
                                    strDupFileMsg = "Yes"
                                    blnCreateVersion = True
                                    blnKeepBoth = False
                                End If
                            End If
                        End If

                        ' The stored name is read back by id, so the caller gets the name as saved
                        ' rather than the name that was typed.
                        strMaxFileID = drFile.Item("FILEID")
                        strMaxFileName = objDB.cmdExecuteScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID = '" & Microsoft.VisualBasic.Strings.Replace(strMaxFileID, "'", "''") & "'", False).ToString()
                        Return True
                    Next
                Else
                    Return False
                End If
            ElseIf strDupFileMsg = "Yes All" Then
                ' In "Yes All" mode the name comes from the incoming dsFile row, replacing the
                ' strFilename argument.
                strFilename = dsFile.Tables("CONTAINER").Rows(Index)("FILENAME")

                ' This query has no LINKTO column, so links are not refused on this path.
                strSQL = "SELECT FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG,DOCUMENTTYPE FROM CONTAINER WHERE FOLDERID ='" & Microsoft.VisualBasic.Strings.Replace(strFolderId, "'", "''") & "' AND FILEDELETEFLAG='N' AND UPPER(FILENAME) ='" & Microsoft.VisualBasic.Strings.Replace(strFilename.ToUpper, "'", "''") & "'"
                dsFold = objDB.cmdDataset(strSQL)
                If dsFold.Tables(0).Rows.Count > 0 Then
                    For Each drFile In dsFold.Tables(0).Rows
                        strMaxFileID = drFile.Item("FILEID")
                        strMaxFileName = objDB.cmdExecuteScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID = '" & Microsoft.VisualBasic.Strings.Replace(strMaxFileID, "'", "''") & "'", False).ToString()

                        If drFile("CHECKOUTFLG") = True Then
                            Dim drRow As DataRow = dsNotDoneFileFolders.Tables(0).NewRow
                            ' Column 0 receives the stored file name, as in the first branch.
                            drRow(0) = strMaxFileName
                            drRow(1) = My.Resources.clsFile_FLCheckedOut '"File is Checked Out so can't Overwrite"
                            dsNotDoneFileFolders.Tables(0).Rows.Add(drRow)
                            ' blnBypass is set instead of blnNo, and strDupFileMsg stays "Yes
                            ' All", so later files keep taking this path.
                            blnBypass = True
                            Return True
                        ElseIf drFile("DOCUMENTTYPE") = 1 OrElse drFile("DOCUMENTTYPE") = 2 Then
                            Dim drRow As DataRow = dsNotDoneFileFolders.Tables(0).NewRow
                            drRow(0) = strMaxFileName
                            drRow(1) = My.Resources.clsFile_FLUnderRetention '"Document is Retained."
                            dsNotDoneFileFolders.Tables(0).Rows.Add(drRow)
                            blnBypass = True
                            Return True
                        End If
                        ' A match that is neither checked out nor retained returns True with
                        ' strMaxFileID and strMaxFileName already set above.
                        Return True
                    Next
                Else
                    Return False
                End If
            ElseIf strDupFileMsg = "No" Then
                Return True
            ElseIf strDupFileMsg = "Cancel" Then
                Return True
            End If
        Catch ex As Exception
            ' The error is logged and, if show_error is set, shown; it is then rethrown so the
            ' caller sees the failure.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Throw ex
        Finally
            ' Finally runs after every Return as well, so the dataset and the form are disposed on
            ' each path.
            If dsFold IsNot Nothing Then
                dsFold.Dispose()
            End If
            If frmVerOverwriteObj IsNot Nothing Then
                frmVerOverwriteObj.Dispose()
            End If
            ' Begins a new transaction only if one was committed at the start, so the caller finds
            ' a transaction active again.
            If Trantype = True Then
                objDB.BeginTran()
            End If
        End Try
    End Function

End Class
