' Creates or merges, in the database, the chain of parent folders that one row of the shared
' CONTAINER table needs before its item can be placed, for import, scan, copy and cut operations.
' InsertFolder reads the row's destination and parent paths and bypasses the row when its source
' folder is missing or checked out. It then walks the parent path level by level, calling the
' NEWFOLDER stored procedure either to create a folder or to merge into one that already exists.
' When a folder of the same name exists it asks the user through frmOverwrite and keeps the answer
' in shared fields such as strDupFolderMsg, blnNo, blnCancel and arrFolderList. Those fields, the
' growing strDestPath and the read of the previous row mean calls must arrive in ascending row
' order.
Imports MelranexBL
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DVEntities
Imports DVCommon

Partial Public Class clsFile

#Region "*** Private Functions ***"

    ' This function inserts the folder

    Private Shared Function InsertFolder(ByVal intFolderIndex As Integer) As Boolean
        ' InsertFolder returns False only on the bypass paths, where the source folder is missing,
        ' a moved folder is checked out, or the target duplicate is checked out; each of those
        ' first writes a row to dsNotDoneFileFolders and entries to arrNotDeleted. Every other
        ' path returns True, including a No or Cancel answer and a missing destination, so callers
        ' learn the user's choice from blnNo, blnCancel and strDupFolderMsg rather than from the
        ' return value. Any exception is logged and rethrown.
        Dim arrDestFolder As String()
        Dim arrcopyFolder As String()
        Dim strDestFolderId As String
        Dim strDestFolderName As String
        ' arrAu carries the stored procedure parameter names and arrResult receives what the
        ' procedure hands back; both are released in the Finally block on every exit.
        Dim arrAu As System.Collections.ArrayList
        Dim arrResult As System.Collections.ArrayList
        ' subFolder is declared once per call, not once per loop level, so a value set at one
        ' level of the parent path carries into the next level unless a branch below resets it.
        Dim subFolder As Boolean = False
        Try
            '' This folder is imported, subfolder, and containing the file 
            strDestPath = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("DESTINATIONFILEPATH")
            ' The last backslash-separated segment of the destination is treated as a FOLDERID. If
            ' no non-deleted row has it, control goes to the final Else branch, which cancels the
            ' run instead of creating folders. Single quotes are doubled so the value stays inside
            ' the SQL string literal.
            If objDB.cmdExecuteScalar("SELECT COUNT(FOLDERID) FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(Path.GetFileName(strDestPath), "'", "''") & "' and FOLDERDELETEFLAG <> 'Y'", False) > 0 Then
                '' Check whether file contains the parent folder or not
                If intFolderIndex > 0 Then
                    ' When the user answered No to a duplicate on an earlier row (blnNo), a row
                    ' whose parent path, read after its first backslash, begins with the first
                    ' name recorded in arrFolderList is treated as part of the declined folder.
                    ' Such a row is skipped by returning True without creating anything. Rows
                    ' directly under "\File" never take this exit.
                    If (blnNo = True AndAlso dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH") <> "\File" AndAlso dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH").substring(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH").ToString.IndexOf("\") + 1).ToString.StartsWith(arrFolderList(0))) Then
                        'Do not remove the duplicate folder name if no or cancel button is clicked
                        Return True
                    Else
                        ' Reading arrFolderList(0) throws when the list is empty. The Catch
                        ' performs the same reset as the normal branch, so an empty list is
                        ' handled as leaving the declined folder.
                        Try
                            If Not arrFolderList Is Nothing Then
                                ' This is the opposite of the skip test above: once a row's parent
                                ' path no longer begins with the first recorded name, the earlier
                                ' duplicate decision no longer applies.
                                If Not dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH").substring(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH").ToString.IndexOf("\") + 1).ToString.StartsWith(arrFolderList(0)) Then
                                    ' Clearing the list and blnNo starts duplicate tracking afresh
                                    ' for the next top-level folder.
                                    blnNo = False
                                    arrFolderList.Clear()
                                    ' Only a "No" answer is cleared here. "Yes All" or "Cancel"
                                    ' survive into later rows.
                                    If strDupFolderMsg = "No" Then
                                        strDupFolderMsg = ""
                                    End If
                                End If
                            End If
                        Catch ex1 As Exception
                            blnNo = False
                            arrFolderList.Clear()
                            If strDupFolderMsg = "No" Then
                                strDupFolderMsg = ""
                            End If
                        End Try
                    End If
                    ' Bypass state is per row. It is cleared before the checks below so that a
                    ' bypass recorded for an earlier row is not reported again for this one.
                    blnBypass = False
                    strBypassFolderList = ""
                End If

                ' Check whether the folder is not a file 
                If dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH") <> "\File" Then ' The parent is a folder.

                    ' A blank SFILEPATH skips all existence and checkout checks and goes straight
                    ' to the folder walk.
                    If dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString <> "" Then
                        ' Import and scan check the source directory on disk. The other operations
                        ' check the source folder on the server instead.
                        If blnImport = True Or blnScan = True Then
                            'Bypass if parent folder do not exists
                            If Not IsFileFolderPhysicallyExist(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf("\"))) Then

                                ' The directory part of SFILEPATH, everything before its last
                                ' backslash, is what gets bypassed. For example "Src\A\f.txt"
                                ' gives "Src\A".
                                blnBypass = True
                                strBypassFolderList = System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString)
                                'Write the bypass folder in notdonefilefolder table for e-message
                                Dim Newrow As System.Data.DataRow
                                ' Rows of dsNotDoneFileFolders hold the reported name or path in
                                ' column 0 and the reason text in column 1.
                                Newrow = dsNotDoneFileFolders.Tables(0).NewRow
                                Newrow(0) = System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString)
                                Newrow(1) = My.Resources.clsFile_FDNotExist

                                dsNotDoneFileFolders.Tables(0).Rows.Add(Newrow)
                                ' Here the whole directory path goes into arrNotDeleted as one
                                ' entry, whereas the server-side branches below add each path
                                ' segment separately.
                                arrNotDeleted.Add(System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString))
                                ' Returning before the folder loop means no folder for this row is
                                ' created or merged.
                                Return False
                            End If

                        Else
                            ' Check whether folder is available in server
                            If Not IsFileFolderExist(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("FOLDERID")) Then
                                'bypass if File Folder not available
                                blnBypass = True
                                ' strBypassFolderList keeps the source directory, which is the
                                ' text of SFILEPATH before its last backslash.
                                strBypassFolderList = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf("\"))
                                Dim Newrow As System.Data.DataRow
                                Newrow = dsNotDoneFileFolders.Tables(0).NewRow
                                ' The reported name is the FOLDERNAME of the first FOLDERSTRUCTURE
                                ' row in dsFile with this row's FOLDERID, so such a row is
                                ' expected to be present.
                                Newrow(0) = dsFile.Tables("FOLDERSTRUCTURE").Select("FOLDERID ='" & dsFile.Tables("CONTAINER").Rows(intFolderIndex)("FOLDERID").ToString & "'")(0).Item("FOLDERNAME").ToString

                                Newrow(1) = My.Resources.clsFile_FDNotExist

                                dsNotDoneFileFolders.Tables(0).Rows.Add(Newrow)
                                Dim subFolders() As String
                                ' The source directory is split into its segments, and each
                                ' segment is added to arrNotDeleted only once. For example
                                ' "Src\A\f.txt" adds "Src" and "A" unless they are already listed.
                                subFolders = System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString).Split("\")
                                For Each fold In subFolders
                                    ''write the bypass folder in notdeleted file folder table for e-message
                                    If Not arrNotDeleted.Contains(fold) Then
                                        arrNotDeleted.Add(fold)
                                    End If
                                Next
                                ' The missing folder stops this row before any folder is created.
                                Return False
                            Else
                                ' Only moves are checked for checkout: a drag without
                                ' blnFlagDragCopy, or strCutorCopy equal to "Cut". This comparison
                                ' is case-sensitive, unlike the ToUpper comparisons further down.
                                ' A copy of a checked-out folder goes ahead.
                                If (blnDragOrCopy AndAlso Not blnFlagDragCopy) OrElse strCutorCopy = "Cut" Then
                                    ' Check whether the folder is checked out or not
                                    ' Bypass if File Folder is checked out
                                    If IsCheckOut(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("FOLDERID")) = True Then
                                        ' A checked-out source folder is bypassed the same way as
                                        ' a missing one, but it is reported with the
                                        ' clsFile_FDNoMove text.
                                        blnBypass = True
                                        strBypassFolderList = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf("\"))
                                        Dim Newrow As System.Data.DataRow
                                        Newrow = dsNotDoneFileFolders.Tables(0).NewRow
                                        Newrow(0) = dsFile.Tables("FOLDERSTRUCTURE").Select("FOLDERID ='" & dsFile.Tables("CONTAINER").Rows(intFolderIndex)("FOLDERID").ToString & "'")(0).Item("FOLDERNAME").ToString
                                        Newrow(1) = My.Resources.clsFile_FDNoMove
                                        dsNotDoneFileFolders.Tables(0).Rows.Add(Newrow)
                                        Dim subFolders() As String
                                        subFolders = System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString).Split("\")
                                        For Each fold In subFolders
                                            ''write the bypass folder in notdeleted file folder table for e-message
                                            If Not arrNotDeleted.Contains(fold) Then
                                                arrNotDeleted.Add(fold)
                                            End If
                                        Next
                                        ' Returning False leaves the checked-out folder and its
                                        ' contents in place, with nothing created at the
                                        ' destination.
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' strParPath accumulates the PARENTFOLDERIDPATH segments walked so far, and is
                    ' used only for import and scan to find this level's source path inside
                    ' SFILEPATH.
                    Dim strParPath As String
                    strParPath = String.Empty
                    ''Get the parent folder path
                    arrDestFolder = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERPATH").ToString.Split("\")

                    ''Get the parent folder id
                    arrcopyFolder = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("PARENTFOLDERIDPATH").ToString.Split("\")
                    ''loop through arrdestfolder, start from index position 1 as 0 represent file
                    For ik As Int16 = 1 To arrDestFolder.Length - 1 Step 1
                        ''Get the folder id from destfolder from database where destfolder name matches folder name and where path matches folder path

                        If InStr(strDestPath, "\") <> 0 Then
                            ' This finds an existing child of the current destination parent. The
                            ' parent is the last segment of strDestPath, and the folder name is
                            ' compared in upper case on both sides, so the match ignores case. The
                            ' code treats a result of "-1" as no such folder.
                            strDestFolderId = objDB.cmdExecuteScalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) ='" & Replace(arrDestFolder(ik).ToString.ToUpper, "'", "''") & "' AND FOLDERHEADER ='" & Replace(strDestPath.ToString.Substring(strDestPath.LastIndexOf("\") + 1), "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)
                        Else
                            ' When strDestPath has no backslash, the whole value is the parent id.
                            strDestFolderId = objDB.cmdExecuteScalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) ='" & Replace(arrDestFolder(ik).ToString.ToUpper, "'", "''") & "' AND FOLDERHEADER ='" & Replace(strDestPath, "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)

                        End If
                        ''Get the properties and folderstructure where folder path equals to folder path
                        Dim chkFolders() As System.Data.DataRow
                        Dim dr() As DataRow
                        ' Import and scan identify this level by its source path. Other operations
                        ' identify it by FOLDERID, taken from the same index of
                        ' PARENTFOLDERIDPATH.
                        If blnImport = True Or blnScan = True Then
                            ' For PARENTFOLDERIDPATH segments "A" and "B", strParPath is "\A" at
                            ' the first level and "\A\B" at the second.
                            strParPath = strParPath & "\" & arrcopyFolder(ik)
                            Dim fullpath = ""
                            ' "EF" rows search SFILEPATH itself. Other rows search only its
                            ' directory part, so a file name can never be matched. At the last
                            ' level strParPath is matched as it stands. At earlier levels it must
                            ' be followed by a backslash, so "\A" does not match inside "\AB".
                            ' Both branches cut SFILEPATH from index 0, so only the found position
                            ' differs.
                            If dsFile.Tables("CONTAINER").Rows(intFolderIndex)("FILEFOLDER").ToString = "EF" Then
                                If ik = arrcopyFolder.Length - 1 Then
                                    fullpath = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(strParPath))
                                Else
                                    ' Example for an "EF" row at the first level: SFILEPATH
                                    ' "D\A\B" and strParPath "\A" give the prefix "D" from the
                                    ' last "\A\".
                                    fullpath = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(strParPath & "\"))
                                End If
                            Else
                                If ik = arrcopyFolder.Length - 1 Then
                                    ' Example for a non-"EF" row at the last level: SFILEPATH
                                    ' "D\A\B\f.txt" has directory "D\A\B". strParPath "\A\B" is
                                    ' found at index 1, so the prefix is "D".
                                    fullpath = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString).LastIndexOf(strParPath))
                                Else
                                    fullpath = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString).LastIndexOf(strParPath & "\"))
                                End If
                            End If

                            ' Prefix plus strParPath rebuilds this level's full source folder
                            ' path, for example "D" plus "\A" gives "D\A". That path is the
                            ' SFOLDERPATH key for both lookups below.
                            fullpath = fullpath & strParPath
                            ' chkFolders holds this level's property rows. dr holds its structure
                            ' row, which supplies description, section, profile, dates, icon,
                            ' notes, flag and workflow values.
                            chkFolders = dsFile.Tables("FOLDERPROPERTIES").Select("SFOLDERPATH = '" & Replace(fullpath, "'", "''") & "'")
                            dr = dsFile.Tables("FOLDERSTRUCTURE").Select("SFOLDERPATH = '" & Replace(fullpath, "'", "''") & "'")
                        Else

                            Dim strpName As String
                            strpName = arrcopyFolder(ik)
                            ' Here the segment is used directly as a FOLDERID without quote
                            ' doubling.
                            chkFolders = dsFile.Tables("FOLDERPROPERTIES").Select("FOLDERID = '" & strpName & "'")
                            dr = dsFile.Tables("FOLDERSTRUCTURE").Select("FOLDERID = '" & strpName & "'")
                        End If

                        ''Compare the destfoldid with -1 if it matches then the destpath dosenot contains the folder else it contains the folder and proceed to the folder
                        If strDestFolderId = "-1" Then
                            ' The new name is recorded in arrFolderList as well, so later levels
                            ' and rows see it in the duplicate checks.
                            arrFolderList.Add(arrDestFolder(ik).ToString.Trim())
                            ''Insert into newfolder table
                            arrAu = New System.Collections.ArrayList
                            arrResult = New System.Collections.ArrayList
                            Dim arrValue As New ArrayList
                            Dim arrSize As New ArrayList
                            Dim arrType As New ArrayList
                            Dim arrDeSize As New ArrayList
                            arrAu.Add("OPERATION")
                            ' Import takes precedence over scan, and scan over copy or cut, when
                            ' more than one flag is set.
                            If blnImport = True Then
                                arrValue.Add("IMPORT")
                            ElseIf blnScan = True Then
                                arrValue.Add("SCAN")
                            Else
                                ' Copy is a drag with blnFlagDragCopy set, or strCutorCopy equal
                                ' to "COPY" in any case. Cut is a drag without the flag, or "CUT".
                                If (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                                    arrValue.Add("COPY")
                                ElseIf (blnDragOrCopy AndAlso Not blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "CUT" Then
                                    arrValue.Add("CUT")
                                End If
                            End If
                            ' Every parameter uses size code 1 except FOLDERID, which uses 2 when
                            ' creating and 3 when merging.
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(10)
                            arrAu.Add("FOLDER_STATUS")
                            arrValue.Add("NEWFOLDER")
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(10)
                            arrAu.Add("SRCFID")
                            ' Import and scan pass no source folder id. Other operations pass this
                            ' level's segment from PARENTFOLDERIDPATH.
                            If blnImport = True Or blnScan = True Then
                                arrValue.Add(DBNull.Value)
                            Else
                                arrValue.Add(arrcopyFolder(ik))
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("UID")
                            arrValue.Add(strUserId)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(6)
                            arrAu.Add("FHEAD")
                            ' FHEAD is the last segment of strDestPath, the id under which the new
                            ' folder is created, or the whole value when it has no backslash.
                            If InStr(strDestPath, "\") <> 0 Then
                                arrValue.Add(strDestPath.Substring(strDestPath.LastIndexOf("\") + 1))
                            Else
                                arrValue.Add(strDestPath)
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("FNAME")
                            arrValue.Add(arrDestFolder(ik))
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            arrDeSize.Add(250)
                            arrAu.Add("FDESC")
                            Dim strdesc = String.Empty
                            ' With no structure row for this level, the description and section
                            ' are sent as null instead of failing.
                            If dr.Count > 0 Then
                                arrValue.Add(dr(0)("FOLDERDESC").ToString)
                            Else
                                arrValue.Add(DBNull.Value)
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            arrDeSize.Add(500)
                            arrAu.Add("SECTIONID")
                            If dr.Count > 0 Then
                                arrValue.Add(dr(0)("SECTIONID").ToString)
                            Else
                                arrValue.Add(DBNull.Value)
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("SEID")
                            ' The new folder takes its security id, and further below its audit id
                            ' and audit inheritance, from the first DESTINATIONFOLDER row, not
                            ' from the source.
                            arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("SECURITYID").ToString)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("SEFLAG")
                            arrValue.Add(True)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("RIGHTVALUE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("USERVALUE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("PFID")
                            ' Import and scan take the profile from the destination. Copy and cut
                            ' carry the source folder's profile, or null when no structure row was
                            ' found.
                            If blnImport = True Or blnScan = True Then
                                arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("PROFILEID").ToString)
                            Else
                                If dr.Count > 0 Then
                                    arrValue.Add(dr(0)("PROFILEID").ToString)
                                Else
                                    arrValue.Add(DBNull.Value)
                                End If
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("PROFILEVALUE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("DEFAULTVALUE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("PFFLAG")
                            arrValue.Add(True)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("ATID")
                            arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("AUDITID").ToString)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("ATFLAG")
                            arrValue.Add(True)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("AUDITVALUE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("PROPERTYVALUES")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("ORDERINDEX")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("PROFILEID")
                            ' From this entry on, dr(0) is read without a count check, so a
                            ' structure row for this level must exist at this point.
                            arrValue.Add(dr(0)("PROFID").ToString)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(6)

                            arrAu.Add("PROPERTYIDS")
                            ' Property ids are joined with a trailing comma after each one, so
                            ' rows "P1" and "P2" give "P1,P2,".
                            If chkFolders.Count > 0 Then
                                Dim RowVal As String = String.Empty
                                For Each row As DataRow In chkFolders
                                    RowVal = RowVal & row.Item("PROPERTYID") & ","
                                Next
                                arrValue.Add(RowVal)
                            Else
                                arrValue.Add(DBNull.Value)
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("PROPERTYVALS")
                            ' Each property value is followed by "♠". RowValCheck builds the same
                            ' number of separators with no values, so if every value is empty, for
                            ' example "♠♠" for two rows, the strings match and null is sent.
                            ' Values "x" and "" give "x♠♠", which is sent.
                            If chkFolders.Count > 0 Then
                                Dim RowVal As String = String.Empty
                                Dim RowValCheck As String = String.Empty
                                For Each row As DataRow In chkFolders
                                    RowVal = RowVal & row.Item("PROPERTYVALUE") & "♠"
                                    RowValCheck &= "♠"
                                Next
                                If (RowValCheck = RowVal) Then
                                    arrValue.Add(DBNull.Value)
                                Else
                                    arrValue.Add(RowVal)
                                End If
                            Else
                                arrValue.Add(DBNull.Value)
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            arrDeSize.Add(1000)
                            ' Import and scan copy all three source dates when a structure row
                            ' exists.
                            If (blnImport = True Or blnScan = True) And dr.Count > 0 Then
                                arrAu.Add("CREATEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERCREATEDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                                arrAu.Add("MODIFIEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERMODIFIEDDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                                arrAu.Add("ACCESSEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERACCESSEDDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                            ElseIf (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                                arrAu.Add("CREATEDDATE")
                                arrValue.Add(DBNull.Value)
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                                arrAu.Add("MODIFIEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERMODIFIEDDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                                arrAu.Add("ACCESSEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERACCESSEDDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                            ElseIf (blnDragOrCopy AndAlso Not blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "CUT" Then
                                arrAu.Add("CREATEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERCREATEDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                                arrAu.Add("MODIFIEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERMODIFIEDDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                                arrAu.Add("ACCESSEDDATE")
                                arrValue.Add(dr(0).Item("FOLDERACCESSEDDATE"))
                                arrSize.Add(1)
                                arrType.Add(SqlDbType.DateTime)
                                arrDeSize.Add(8)
                            End If
                            ' FOLDERID is sent empty with size code 2. After the call, the first
                            ' entry of arrResult is read as the new folder's id.
                            arrAu.Add("FOLDERID")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(2)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)

                            arrAu.Add("ICONID")
                            ' Import and scan use a fixed icon. Other operations copy the source
                            ' folder's ICONID.
                            If blnImport = True Or blnScan = True Then
                                arrValue.Add(CShort(1)) 'insert a default icon (i.e iconiD = 1)
                            Else
                                arrValue.Add(dr(0).Item("ICONID")) 'For Dragged folders icon is copied
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.[Int])
                            arrDeSize.Add(2)

                            arrAu.Add("ALERTFLAG")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("ALERTNAME")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            arrDeSize.Add(100)
                            arrAu.Add("ALERTVALUE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1000)
                            arrAu.Add("FREQTYPE")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(20)
                            arrAu.Add("FREQDAY")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(10)
                            arrAu.Add("FREQTIME")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(10)
                            arrAu.Add("AUDITINHERIT")
                            arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("AUDITINHERIT"))
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("NOTES")
                            ' The NOTES length is declared as the actual text length, or 0 when
                            ' the source notes are null.
                            arrValue.Add(dr(0).Item("NOTES"))
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            If dr(0).Item("NOTES") IsNot DBNull.Value Then
                                arrDeSize.Add(dr(0).Item("NOTES").ToString.Length)
                            Else
                                arrDeSize.Add(0)
                            End If
                            arrAu.Add("COLSHOWTOALL")
                            arrValue.Add(0)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("FLAGID")
                            ' A null FLAGID, or one equal to -1, is sent as null. OrElse keeps the
                            ' -1 comparison from running on DBNull.
                            If IsDBNull(dr(0).Item("FLAGID")) OrElse dr(0).Item("FLAGID") = -1 Then
                                arrValue.Add(DBNull.Value)
                            Else
                                arrValue.Add(dr(0).Item("FLAGID"))
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.[Int])
                            arrDeSize.Add(4)
                            arrAu.Add("WFID")
                            ' An empty WFID is sent as null rather than as an empty string.
                            If dr(0)("WFID").ToString = "" Then
                                arrValue.Add(DBNull.Value)
                            Else
                                arrValue.Add(dr(0)("WFID").ToString)
                            End If
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Char)
                            arrDeSize.Add(10)
                            arrAu.Add("DISPLAYPROFILE")
                            arrValue.Add(0)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.Bit)
                            arrDeSize.Add(1)
                            arrAu.Add("STARTFROM")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.VarChar)
                            arrDeSize.Add(1)
                            arrAu.Add("DOCID")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            arrDeSize.Add(1)
                            arrAu.Add("USEREMAIL")
                            arrValue.Add(DBNull.Value)
                            arrSize.Add(1)
                            arrType.Add(SqlDbType.NVarChar)
                            arrDeSize.Add(1)
                            ' This call creates the folder for this level under the parent named
                            ' in FHEAD.
                            objDB.storeProcedureNonQuery("NEWFOLDER", arrAu, arrValue, arrSize, arrResult, arrType, arrDeSize)
                            strDestFolderName = arrResult(0).ToString
                            ' Appending the new id makes the next level look up, and if needed
                            ' create, its folder inside the one just made. For example "P1" plus
                            ' new id "P2" becomes "P1\P2".
                            strDestPath = strDestPath & "\" & strDestFolderName.ToString
                            ' The lists are emptied after the call. The next level that needs a
                            ' folder builds fresh lists anyway.
                            arrAu.Clear()
                            arrValue.Clear()
                            arrType.Clear()
                            arrDeSize.Clear()
                            arrSize.Clear()
                        Else
                            ' The existing folder's id becomes the new parent for the next level.
                            ' It is appended only when it is not already the last segment, so the
                            ' same id is never repeated twice in a row.
                            If Not strDestPath.Substring(strDestPath.LastIndexOf("\") + 1) = strDestFolderId Then
                                strDestPath = strDestPath & "\" & strDestFolderId
                            End If
                            ' The first duplicate found starts a new tracking list. Any earlier
                            ' Yes or No answer is cleared so the user is asked again for this
                            ' folder.
                            If arrFolderList.Count = 0 Then
                                arrFolderList.Add(arrDestFolder(ik).ToString)
                                blnDupFolder = True
                                subFolder = False
                                If strDupFolderMsg = "Yes" Or strDupFolderMsg = "No" Then
                                    strDupFolderMsg = ""
                                    blnNo = False
                                    blnCancel = False
                                End If
                            ElseIf arrFolderList.Contains(arrDestFolder(ik).ToString) Then
                                ' A name already in the list belongs to a folder the user has
                                ' already answered for, so subFolder suppresses another prompt.
                                blnDupFolder = True
                                subFolder = True
                            Else
                                'for cutpasting the same files, if both exists
                                If Not arrFolderList.Contains(arrDestFolder(1).ToString) Then
                                    ' If the list does not hold this path's top-level name (index
                                    ' 1), the duplicate belongs to a new tree. A stored Yes or No
                                    ' answer is cleared and the user is asked again. Any other
                                    ' stored answer, such as "Yes All", is kept and no prompt
                                    ' appears.
                                    blnDupFolder = True
                                    If strDupFolderMsg = "Yes" Or strDupFolderMsg = "No" Then
                                        strDupFolderMsg = ""
                                        blnNo = False
                                        blnCancel = False
                                        subFolder = False
                                    Else
                                        subFolder = True
                                    End If
                                End If
                                ' The name is recorded, so later levels with the same name count
                                ' as already answered.
                                arrFolderList.Add(arrDestFolder(ik).ToString)
                            End If
                            ' The prompt appears only when no answer is stored, a duplicate was
                            ' found, and the level is not inside an already-answered folder.
                            If strDupFolderMsg = "" And blnDupFolder = True And subFolder = False Then
                                ''Pop up for duplicate foldername
                                ''checking out the folder
                                ''whether the checked out folders is the target folder
                                If Not IsCheckOut(strDestFolderId) Then
                                    ' The dialog is built before the rights check. If the check
                                    ' below exits the loop, Using disposes the form without
                                    ' showing it. IIf evaluates both arguments and substitutes the
                                    ' current time for a null source creation date.
                                    Using fm As New frmOverwrite(strDestFolderId, "1", 1, 0, IIf(dr(0).Item("FOLDERCREATEDATE") Is DBNull.Value, Now(), dr(0).Item("FOLDERCREATEDATE")), "")

                                    ' Rights are checked on the existing target folder, the last
                                    ' segment of strDestPath. With neither OVERWRITEANDDELETE nor
                                    ' CREATEVERSION, the folder is reported with the
                                    ' clsFile_Privileges text and the walk stops.
                                    If Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) AndAlso Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) Then
                                        'In duplication case user should have either createversion or overwriteanddelete permission
                                        blnOWRights = True

                                        Dim Newrow As System.Data.DataRow

                                        Newrow = dsNotDoneFileFolders.Tables(0).NewRow
                                        Newrow(0) = strDestPath
                                        Newrow(1) = My.Resources.clsFile_Privileges
                                        dsNotDoneFileFolders.Tables(0).Rows.Add(Newrow)
                                        ' Leaving the loop here ends the method with True, with no
                                        ' deeper levels created for this row.
                                        Exit For
                                    ElseIf Not FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) AndAlso FileFolderRight(strSecurityID, strOwnerId, RIGHT.CREATEVERSION, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) Then
                                        blnOWRights = False
                                        ' With only CREATEVERSION, the first option is
                                        ' preselected, the second option is disabled and the
                                        ' version note becomes editable, so the user can only
                                        ' choose a version.
                                        fm.rbtnVersion.SelectedIndex = 0
                                        fm.rbtnVersion.Properties.Items(1).Enabled = False
                                        fm.txtVersionNote.Properties.ReadOnly = False

                                    ElseIf FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strDestPath.Substring(strDestPath.LastIndexOf("\") + 1), Nothing) Then
                                        'permission to overwrite the file/folder
                                        blnOWRights = False
                                    End If

                                    ' Once ShowDialog returns, the code relies on strDupFolderMsg
                                    ' holding the user's choice. Only "No" and "Cancel" are
                                    ' handled here. "Yes" and "Yes All" fall through to the merge
                                    ' below.
                                    fm.ShowDialog()
                                    If strDupFolderMsg = "No" Then

                                        ' With blnOuttoIn, the whole source directory of this row
                                        ' is recorded as one entry. Otherwise the path is broken
                                        ' into segments.
                                        If blnOuttoIn Then
                                            arrNotDeleted.Add(System.IO.Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString))
                                        Else
                                            ' write the bypass folder in notdeleted file folder table for e-message
                                            Dim subFolders() As String
                                            ' The segments are those of SFILEPATH before this
                                            ' level's segment, matched with a trailing backslash
                                            ' except at the last level. For example "D\A\B\f.txt"
                                            ' at segment "A" gives "D".
                                            If ik = arrcopyFolder.Length - 1 Then
                                                subFolders = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(arrcopyFolder(ik))).Split("\")
                                            Else
                                                subFolders = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(arrcopyFolder(ik) & "\")).Split("\")
                                            End If
                                            For Each fold In subFolders
                                                ''write the bypass folder in notdeleted file folder table for e-message
                                                If Not arrNotDeleted.Contains(fold) Then
                                                    arrNotDeleted.Add(fold)
                                                End If
                                            Next
                                        End If
                                        ' Setting blnNo makes later rows under the same top folder
                                        ' return early through the skip test at the start of the
                                        ' method.
                                        blnNo = True
                                        Exit For
                                    ElseIf strDupFolderMsg = "Cancel" Then
                                        If blnOuttoIn Then
                                            ' A Cancel with blnOuttoIn records every remaining
                                            ' CONTAINER row from this one to the end. Rows
                                            ' directly under "\File" add SFILEPATH itself, and the
                                            ' others add its directory.
                                            For intCnt As Integer = intFolderIndex To dsFile.Tables("CONTAINER").Rows.Count - 1
                                                If dsFile.Tables("CONTAINER").Rows(intCnt)("PARENTFOLDERPATH").ToString = "\File" Then
                                                    arrNotDeleted.Add(dsFile.Tables("CONTAINER").Rows(intCnt)("SFILEPATH").ToString)
                                                Else
                                                    arrNotDeleted.Add(Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intCnt)("SFILEPATH").ToString))
                                                End If
                                            Next
                                        Else

                                            ''write the bypass folder in notdeleted file folder table for e-message
                                            Dim subFolders() As String
                                            If ik = arrcopyFolder.Length - 1 Then
                                                ' The same prefix cut as in the "No" branch decides
                                                ' which segments are recorded as not done.
                                                subFolders = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(arrcopyFolder(ik))).Split("\")
                                            Else
                                                subFolders = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(arrcopyFolder(ik) & "\")).Split("\")
                                            End If


                                            For Each fold In subFolders
                                                ''write the bypass folder in notdeleted file folder table for e-message

                                                If Not arrNotDeleted.Contains(fold) Then
                                                    arrNotDeleted.Add(fold)
                                                End If
                                            Next
                                        End If


                                        ' blnCancel is left set when the method returns True, and
                                        ' it is the caller's signal that the user cancelled.
                                        blnCancel = True
                                        Exit For

                                    End If
                                    End Using
                                Else
                                    ''Bypass if the target folder is checked out
                                    blnBypass = True
                                    ' A checked-out target is bypassed. strBypassFolderList
                                    ' becomes the part of SFILEPATH before this level's segment,
                                    ' and the segment itself is appended on the next line, for
                                    ' example "D\" plus "A".
                                    If ik = arrcopyFolder.Length - 1 Then
                                        strBypassFolderList = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(arrcopyFolder(ik)))
                                    Else
                                        strBypassFolderList = dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Substring(0, dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.LastIndexOf(arrcopyFolder(ik) & "\"))
                                    End If
                                    strBypassFolderList += arrcopyFolder(ik)
                                    Dim Newrow As System.Data.DataRow
                                    Newrow = dsNotDoneFileFolders.Tables(0).NewRow
                                    ' Copy and cut report the source FOLDERNAME found by FOLDERID.
                                    ' Import and scan report the path segment itself.
                                    If Not blnImport And Not blnScan Then
                                        Newrow(0) = dsFile.Tables("FOLDERSTRUCTURE").Select("FOLDERID ='" & dsFile.Tables("CONTAINER").Rows(intFolderIndex)("FOLDERID").ToString & "'")(0).Item("FOLDERNAME").ToString
                                    Else
                                        Newrow(0) = arrcopyFolder(ik)
                                    End If
                                    Newrow(1) = My.Resources.clsFile_FDNoOverrite
                                    dsNotDoneFileFolders.Tables(0).Rows.Add(Newrow)
                                    Dim subFolders() As String
                                    ' Every segment of the bypassed path, including the
                                    ' checked-out level, is added once to arrNotDeleted.
                                    subFolders = strBypassFolderList.Split("\")
                                    For Each fold In subFolders
                                        ''write the bypass folder in notdeleted file folder table for e-message
                                        If Not arrNotDeleted.Contains(fold) Then
                                            arrNotDeleted.Add(fold)
                                        End If
                                    Next
                                    ' The checked-out target stops this row before any merge
                                    ' happens.
                                    Return False
                                End If
                            End If

                            ' A "Yes" or "Yes All" answer, whether given now or stored from
                            ' earlier, merges the source into the existing folder instead of
                            ' creating one.
                            If strDupFolderMsg = "Yes" Or strDupFolderMsg = "Yes All" Then
                                Dim destFolder As String
                                ' destFolder is the source directory of the previous row. It is ""
                                ' for the first row or when that row's SFILEPATH is blank.
                                If intFolderIndex = 0 Then
                                    destFolder = ""
                                Else
                                    If dsFile.Tables("CONTAINER").Rows(intFolderIndex - 1)("SFILEPATH").ToString.Trim = "" Then
                                        destFolder = ""
                                    Else
                                        destFolder = Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex - 1)("SFILEPATH"))
                                    End If
                                End If
                                Dim currentfolder As String
                                If dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH").ToString.Trim = "" Then
                                    ' A blank current path becomes "*", so it never equals the ""
                                    ' used for a blank previous path and the merge still runs.
                                    currentfolder = "*"
                                Else
                                    currentfolder = Path.GetDirectoryName(dsFile.Tables("CONTAINER").Rows(intFolderIndex)("SFILEPATH"))
                                End If

                                ' The merge is skipped when this row shares its source directory
                                ' with the previous row, since that folder was handled then. For
                                ' example "Src\A\f1.txt" followed by "Src\A\f2.txt" gives "Src\A"
                                ' twice and no second call.
                                If Not destFolder = currentfolder Then

                                    arrAu = New System.Collections.ArrayList
                                    arrResult = New System.Collections.ArrayList
                                    Dim arrValue As New ArrayList
                                    Dim arrSize As New ArrayList
                                    Dim arrType As New ArrayList
                                    Dim arrDeSize As New ArrayList
                                    arrAu.Add("OPERATION")
                                    If blnImport = True Then
                                        arrValue.Add("IMPORT")
                                    ElseIf blnScan = True Then
                                        arrValue.Add("SCAN")
                                    Else
                                        If (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                                            arrValue.Add("COPY")
                                        ElseIf (blnDragOrCopy AndAlso Not blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "CUT" Then
                                            arrValue.Add("CUT")
                                        End If
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(10)
                                    arrAu.Add("FOLDER_STATUS")
                                    ' The same NEWFOLDER procedure is called with FOLDER_STATUS
                                    ' "MERGE" and the existing folder's id, instead of "NEWFOLDER"
                                    ' and an empty id.
                                    arrValue.Add("MERGE")
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(10)
                                    arrAu.Add("SRCFID")
                                    If blnImport = True Or blnScan = True Then 'while importing the parent folder of the file.
                                        arrValue.Add(DBNull.Value)
                                    Else
                                        arrValue.Add(arrcopyFolder(ik))
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("UID")
                                    arrValue.Add(strUserId)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(6)
                                    arrAu.Add("FHEAD")
                                    If InStr(strDestPath, "\") <> 0 Then
                                        arrValue.Add(strDestPath.Substring(strDestPath.LastIndexOf("\") + 1))
                                    Else
                                        arrValue.Add(strDestPath)
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("FNAME")
                                    arrValue.Add(arrDestFolder(ik))
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    arrDeSize.Add(250)
                                    arrAu.Add("FDESC")
                                    Dim strdesc = String.Empty
                                    If dr.Count > 0 Then
                                        arrValue.Add(dr(0)("FOLDERDESC").ToString)
                                    Else
                                        arrValue.Add(DBNull.Value)
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    arrDeSize.Add(500)
                                    arrAu.Add("SECTIONID")
                                    If dr.Count > 0 Then
                                        arrValue.Add(dr(0)("SECTIONID").ToString)
                                    Else
                                        arrValue.Add(DBNull.Value)
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("SEID")
                                    arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("SECURITYID").ToString)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("SEFLAG")
                                    arrValue.Add(True)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("RIGHTVALUE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("USERVALUE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("PFID")
                                    If blnImport = True Or blnScan = True Then 'while importing the parent folder of the file.
                                        arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("PROFILEID").ToString)
                                    Else
                                        If dr.Count > 0 Then
                                            arrValue.Add(dr(0)("PROFILEID").ToString)
                                        Else
                                            arrValue.Add(DBNull.Value)
                                        End If
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("PROFILEVALUE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("DEFAULTVALUE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("PFFLAG")
                                    arrValue.Add(True)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("ATID")
                                    ' Unlike the create path, copy and cut take the audit id from
                                    ' the source structure row, or use a fixed literal when no row
                                    ' was found.
                                    If blnImport = True Or blnScan = True Then 'while importing the parent folder of the file.
                                        arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("AUDITID").ToString)
                                    Else
                                        If dr.Count > 0 Then
                                            arrValue.Add(dr(0)("AUDITID").ToString)
                                        Else
                                            arrValue.Add("AT00000001")
                                        End If

                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("ATFLAG")
                                    arrValue.Add(True)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("AUDITVALUE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("PROPERTYVALUES")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("ORDERINDEX")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("PROFILEID")
                                    arrValue.Add(dr(0)("PROFID").ToString)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(6)

                                    arrAu.Add("PROPERTYIDS")
                                    If chkFolders.Count > 0 Then
                                        Dim RowVal As String = String.Empty
                                        For Each row As DataRow In chkFolders
                                            RowVal = RowVal & row.Item("PROPERTYID") & ","
                                        Next
                                        arrValue.Add(RowVal)
                                    Else
                                        arrValue.Add(DBNull.Value)
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("PROPERTYVALS")
                                    If chkFolders.Count > 0 Then
                                        Dim RowVal As String = String.Empty
                                        Dim RowValCheck As String = String.Empty
                                        For Each row As DataRow In chkFolders
                                            RowVal = RowVal & row.Item("PROPERTYVALUE") & "♠"
                                            RowValCheck &= "♠"
                                        Next
                                        If (RowValCheck = RowVal) Then
                                            arrValue.Add(DBNull.Value)
                                        Else
                                            arrValue.Add(RowVal)
                                        End If
                                    Else
                                        arrValue.Add(DBNull.Value)
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    arrDeSize.Add(1000)
                                    If (blnImport = True Or blnScan = True) And dr.Count > 0 Then
                                        arrAu.Add("CREATEDDATE")
                                        arrValue.Add(dr(0).Item("FOLDERCREATEDATE"))
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                        arrAu.Add("MODIFIEDDATE")
                                        arrValue.Add(dr(0).Item("FOLDERMODIFIEDDATE"))
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                        arrAu.Add("ACCESSEDDATE")
                                        arrValue.Add(dr(0).Item("FOLDERACCESSEDDATE"))
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                    ElseIf (blnDragOrCopy AndAlso blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                                        arrAu.Add("CREATEDDATE")
                                        arrValue.Add(DBNull.Value)
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                        arrAu.Add("MODIFIEDDATE")
                                        arrValue.Add(DBNull.Value)
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                        arrAu.Add("ACCESSEDDATE")
                                        arrValue.Add(DBNull.Value)
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                    ElseIf (blnDragOrCopy AndAlso Not blnFlagDragCopy) OrElse strCutorCopy.ToUpper(Cl_En) = "CUT" Then
                                        arrAu.Add("CREATEDDATE")
                                        arrValue.Add(DBNull.Value)
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                        arrAu.Add("MODIFIEDDATE")
                                        arrValue.Add(DBNull.Value)
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                        arrAu.Add("ACCESSEDDATE")
                                        arrValue.Add(DBNull.Value)
                                        arrSize.Add(1)
                                        arrType.Add(SqlDbType.DateTime)
                                        arrDeSize.Add(8)
                                    End If
                                    ' The existing folder id is sent with size code 3, where the
                                    ' create path sends an empty id with code 2.
                                    arrAu.Add("FOLDERID")
                                    arrValue.Add(strDestFolderId)
                                    arrSize.Add(3)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    'code for updating the icon while merge begins
                                    arrAu.Add("ICONID")
                                    ' The icon is sent as null, so a merge does not copy the
                                    ' source folder's icon.
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.[Int])
                                    arrDeSize.Add(2)
                                    'code for updating the icon while merge ends
                                    arrAu.Add("ALERTFLAG")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("ALERTNAME")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    arrDeSize.Add(100)
                                    arrAu.Add("ALERTVALUE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1000)
                                    arrAu.Add("FREQTYPE")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(20)
                                    arrAu.Add("FREQDAY")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(10)
                                    arrAu.Add("FREQTIME")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(10)
                                    arrAu.Add("AUDITINHERIT")
                                    arrValue.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0)("AUDITINHERIT"))
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("NOTES")
                                    arrValue.Add(dr(0).Item("NOTES"))
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    If dr(0).Item("NOTES") IsNot DBNull.Value Then
                                        arrDeSize.Add(dr(0).Item("NOTES").ToString.Length)
                                    Else
                                        arrDeSize.Add(0)
                                    End If
                                    arrAu.Add("COLSHOWTOALL")
                                    arrValue.Add(0)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("FLAGID")
                                    If IsDBNull(dr(0).Item("FLAGID")) OrElse dr(0).Item("FLAGID") = -1 Then
                                        arrValue.Add(DBNull.Value)
                                    Else
                                        arrValue.Add(dr(0).Item("FLAGID"))
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.[Int])
                                    arrDeSize.Add(4)
                                    arrAu.Add("WFID")
                                    If dr(0)("WFID").ToString = "" Then
                                        arrValue.Add(DBNull.Value)
                                    Else
                                        arrValue.Add(dr(0)("WFID").ToString)
                                    End If
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Char)
                                    arrDeSize.Add(10)
                                    arrAu.Add("DISPLAYPROFILE")
                                    arrValue.Add(0)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.Bit)
                                    arrDeSize.Add(1)
                                    arrAu.Add("STARTFROM")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.VarChar)
                                    arrDeSize.Add(1)
                                    arrAu.Add("DOCID")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    arrDeSize.Add(1)
                                    arrAu.Add("USEREMAIL")
                                    arrValue.Add(DBNull.Value)
                                    arrSize.Add(1)
                                    arrType.Add(SqlDbType.NVarChar)
                                    arrDeSize.Add(1)
                                    ' arrResult is not read after a merge, because the target id
                                    ' is already known and strDestPath already ends with it.
                                    objDB.storeProcedureNonQuery("NEWFOLDER", arrAu, arrValue, arrSize, arrResult, arrType, arrDeSize)
                                End If
                            End If
                        End If
                    Next
                Else
                    'If the current path is not child of previous path then reset the status
                    If strDupFolderMsg <> "Yes All" Then
                        ' A row directly under "\File" starts a new top-level item. Duplicate
                        ' state is reset here unless the user chose "Yes All", which stays in
                        ' force for the rest of the run.
                        blnDupFolder = False
                        strDupFolderMsg = ""
                        blnNo = False
                    End If
                    ' A stored "Yes" or "No" in strPPMsg is also cleared at each top-level row, so
                    ' that question is asked again.
                    If strPPMsg = "Yes" Or strPPMsg = "No" Then
                        strPPMsg = ""
                    End If
                End If
            Else
                'display the error message if source folderid is not exists in the database
                If Path.GetFileName(strDestPath).Trim.StartsWith("FD") = True Then
                    XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' A missing destination cancels the whole run through blnCancel and stops any scan
                ' status, yet still returns True.
                blnCancel = True
                If blnStatusScan = True Then
                    blnStatusScan = False
                End If
                Return True
            End If
            ' Normal completion, which is also reached after a No or Cancel answer or a rights
            ' failure leaves the loop early.
            Return True
        Catch ex As Exception
            ' The full exception text is logged, shown only when show_error is set, and rethrown
            ' to the caller.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Throw ex
        Finally
            ' The Finally block runs on every return, including the early ones, and releases the
            ' parameter list and result list.
            arrAu = Nothing
            arrResult = Nothing
        End Try
    End Function


#End Region
End Class
