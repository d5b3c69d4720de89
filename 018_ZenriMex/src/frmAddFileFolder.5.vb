' Builds the import work tables from the rows of dsTree's SOURCE table. Each non-blank row becomes
' a file row in dsFile's CONTAINER table, a folder row in its FOLDERSTRUCTURE table, or, for EF
' rows, one of each. Description, section, profile, flag, workflow and notes are copied from the
' matching row of PropProf's FILEDETAILS table, found by a case-insensitive path match. When a
' matched row carries a dynamic path, the CREATEFOLDERPATH stored procedure is called through
' objDB, its returned id replaces the destination, and the FILEDETAILS rows are rewritten so later
' reads see the resolved folder. DF and FF files with several property sets produce extra file
' rows kept in the datasets of arrdsfile, and form state such as strFolderHeader,
' strFullParentIDPath, strUserId, rdgFiling and chkOriSystem shapes every row.
Imports System.IO
Imports DVCommon

Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Walks the SOURCE rows once, in table order, and appends rows to dsFile, and to the arrdsfile
    ''' datasets for extra copies; nothing is returned. iFolderCnt numbers FOLDERSTRUCTURE rows in
    ''' creation order and is shared by the EF and folder branches, so an EF row followed by two
    ''' folders gives FOLDERID 0, 1 and 2. The target tables are neither cleared nor checked for
    ''' duplicates here.
    ''' </summary>
    Private Sub FillContainer()
        Try
            Dim directories As DataRow
            Dim drFile As DataRow
            Dim iFolderCnt As Integer = 0
            For Each drw As DataRow In dsTree.Tables("SOURCE").Rows
                ' Rows whose PATH is empty or only spaces are skipped entirely, so they create no
                ' rows and do not advance iFolderCnt.
                If Not drw("PATH").ToString.Trim = "" Then
                    ' FILEFOLDER picks the branch: EF makes both a CONTAINER row and a
                    ' FOLDERSTRUCTURE row, DF and FF make one or more CONTAINER rows, and any
                    ' other value is handled as a folder.
                    If drw("FILEFOLDER") = "EF" Then
                        drFile = dsFile.Tables("CONTAINER").NewRow
                        ' EF rows always get FILESIZE 0; the file on disk is not measured here,
                        ' unlike DF and FF rows.
                        drFile("FILESIZE") = 0
                        drFile("PARENTFOLDERPATH") = drw("DIR").ToString
                        drFile("PARENTFOLDERIDPATH") = drw("DIRID").ToString
                        drFile("FILEID") = ""
                        drFile("FILENAME") = drw("NAME").ToString
                        drFile("FOLDERID") = strFolderHeader
                        ' The trimmed version note is copied onto every file row created in this
                        ' pass.
                        drFile("VERSIONNOTE") = txtVersionNote.Text.Trim
                        drFile("SFILEPATH") = drw("PATH").ToString
                        ' The default destination is the form's parent id path; it is replaced
                        ' below when a dynamic folder is created or when BLNDYNPATH is True.
                        drFile("DESTINATIONFILEPATH") = strFullParentIDPath.ToString
                        drFile("FILEFOLDER") = drw("FILEFOLDER").ToString
                        ' The query is deferred, so each Count or index access reads FILEDETAILS
                        ' again and sees the edits made further down for this same path. Matching
                        ' ignores case, so C:\Docs\A.pdf and c:\docs\a.PDF select the same details
                        ' row; with several matches only the first is used.
                        Dim objFilteredTable = From t In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where t.Item("FILEPATH").ToString.Equals(drw("PATH").ToString, StringComparison.InvariantCultureIgnoreCase) Select t
                        ' With no details row the file keeps the defaults set above, and no stored
                        ' procedure is called.
                        If objFilteredTable.Count > 0 Then
                            ' Details columns are renamed on the way in: DOCNOTES becomes NOTES,
                            ' DESC becomes FILEDESC, SECTION becomes SECTIONID and PROFILEID
                            ' becomes PROFID.
                            drFile("NOTES") = objFilteredTable(0)("DOCNOTES")
                            drFile("FILEDESC") = objFilteredTable(0)("DESC")
                            drFile("SECTIONID") = objFilteredTable(0)("SECTION")
                            drFile("PROFID") = objFilteredTable(0)("PROFILEID")
                            drFile("FLAGID") = objFilteredTable(0)("FLAGID")
                            drFile("WFID") = objFilteredTable(0)("WFID")
                            Dim NewFolderId As String
                            ' Dynamic folders are built here only when the filing option at index
                            ' 1 is selected; the DF and FF branch below does not check this
                            ' option.
                            If rdgFiling.SelectedIndex = 1 Then
                                ' DYNPATH must be non-null and non-empty for a folder to be
                                ' created; otherwise only the BLNDYNPATH fallback in the Else part
                                ' can change the destination.
                                If objFilteredTable(0)("DYNPATH") IsNot DBNull.Value AndAlso objFilteredTable(0)("DYNPATH") <> "" Then
                                    Dim ColName As New ArrayList
                                    Dim ColValue As New ArrayList
                                    Dim paramPosition As New ArrayList
                                    Dim OutputColumns As New ArrayList
                                    Dim paramDbType As New ArrayList
                                    Dim paramSize As New ArrayList
                                    Dim NewFolderPath As String = ""
                                    Dim strSplitDynPath As String() = New String(1) {}
                                    ' Only the last segment of FOLDERPATH is passed to GetPath
                                    ' with "N", and the result is split on '>'. For example,
                                    ' FOLDERPATH \Root\Sub passes Sub, and the first segment of
                                    ' the result decides below whether a folder id is sent.
                                    strSplitDynPath = GetPath(IO.Path.GetFileName(objFilteredTable(0)("FOLDERPATH")), "N").Split(">")
                                    Dim bytCreateFolderId As Boolean = True
                                    ' When the first segment contains FALSE, no FOLDERID is sent
                                    ' and the path is rooted at the FORMATNAME of the mapping
                                    ' whose MAPPEDTO is BASLOC. FORMATNAME Base and DYNPATH A\B
                                    ' give the parameter Base\A\B\; with no such mapping
                                    ' NewFolderPath stays empty and the parameter is just a
                                    ' backslash.
                                    If strSplitDynPath(0).Contains("FALSE") Then
                                        bytCreateFolderId = False
                                        Dim drpropformat = PropProf.dtProfPropMap.[Select]("MAPPEDTO='BASLOC'")
                                        If drpropformat.Count > 0 Then
                                            NewFolderPath = drpropformat(0)("FORMATNAME").ToString + "\" & objFilteredTable(0)("DYNPATH")
                                        End If
                                    Else
                                        NewFolderPath = objFilteredTable(0)("DYNPATH")
                                        bytCreateFolderId = True
                                    End If
                                    Dim strpropvalue As String = ""
                                    Dim strPropId As String = ""
                                    Dim strProppath As String = ""
                                    ' strPropId and strpropvalue, as they stand after this call,
                                    ' become the PROPROPERTYIDS and PROPROPERTYVALS parameters;
                                    ' strProppath is not sent. False and 1 are passed because EF
                                    ' rows never make multiple copies.
                                    PropProf.GetFilePropIdPropval(drw("PATH").ToString, strPropId, strpropvalue, strProppath, False, 1)
                                    ' ColName, ColValue, paramPosition, paramDbType and paramSize
                                    ' are parallel: entry n of each describes one parameter. Every
                                    ' Add must therefore be matched in all five lists, in the same
                                    ' order.
                                    ColName.Add("FOLDERPATH")
                                    ' A trailing backslash is always appended, so DYNPATH A\B is
                                    ' sent as A\B\.
                                    ColValue.Add(NewFolderPath + "\")
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(255)
                                    If bytCreateFolderId Then
                                        ColName.Add("FOLDERID")
                                        ' The folder id is the last segment of FOLDERPATH plus a
                                        ' backslash; for example, \Root\Sub gives Sub\.
                                        ColValue.Add(IO.Path.GetFileName(objFilteredTable(0)("FOLDERPATH")) + "\")
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    Else
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(DBNull.Value)
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    End If
                                    ColName.Add("UID")
                                    ColValue.Add(strUserId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(6)

                                    ' FOLDERIDPATH is sent as DBNull and is the only entry with
                                    ' position 2 instead of 1. After the call, the first item of
                                    ' OutputColumns is read as the new folder id path.
                                    ColName.Add("FOLDERIDPATH")
                                    ColValue.Add(DBNull.Value)
                                    paramPosition.Add(2)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(10)

                                    ColName.Add("PROPROPERTYIDS")
                                    ColValue.Add(strPropId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    ' The declared size equals the current string length, so a
                                    ' 5-character id list is sent with size 5 and an empty string
                                    ' yields size 0.
                                    paramSize.Add(strPropId.Length)

                                    ColName.Add("PROPROPERTYVALS")
                                    ColValue.Add(strpropvalue)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.NVarChar)
                                    paramSize.Add(strpropvalue.Length)
                                    ' PROFID is sent as the text of PROFILEID from the matched
                                    ' details row.
                                    ColName.Add("PROFID")
                                    If objFilteredTable.Count > 0 Then
                                        ColValue.Add(objFilteredTable(0)("PROFILEID").ToString)
                                    Else
                                        ColValue.Add(DBNull.Value)
                                    End If
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(6)


                                    ' No inner Try guards this call, so a failing procedure ends
                                    ' the whole SOURCE loop through the outer handler.
                                    objDB.storeProcedureNonQuery("CREATEFOLDERPATH", ColName, ColValue, paramPosition, OutputColumns, paramDbType, paramSize)
                                    ' OutputColumns starts empty and is read at index 0; if the
                                    ' call leaves it empty, the index throws and the outer handler
                                    ' stops the loop.
                                    NewFolderId = OutputColumns(0).ToString
                                    drFile("DESTINATIONFILEPATH") = NewFolderId
                                    ' Every FILEDETAILS row for this path gets DYNPATH cleared and
                                    ' FOLDERPATH set to the new id. Later lookups for the same
                                    ' file, including the folder block just below, then see a
                                    ' resolved folder instead of a pending dynamic path.
                                    Dim objFilteredDoc = From w In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where w.Item("FILEPATH").ToString.Equals(drw("PATH").ToString, StringComparison.InvariantCultureIgnoreCase)
                                    If objFilteredDoc.Count > 0 Then
                                        For Each drFiledetails As DataRow In objFilteredDoc
                                            drFiledetails("DYNPATH") = ""
                                            drFiledetails("FOLDERPATH") = NewFolderId
                                        Next
                                        ' AcceptChanges marks the edited FILEDETAILS rows as
                                        ' unchanged in the shared PropProf dataset.
                                        PropProf.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                    End If
                                Else
                                    ' Without a dynamic path, a True BLNDYNPATH sends the file
                                    ' straight to the stored FOLDERPATH; a null or False flag
                                    ' keeps strFullParentIDPath.
                                    If objFilteredTable(0)("BLNDYNPATH") IsNot DBNull.Value AndAlso objFilteredTable(0)("BLNDYNPATH") = True Then
                                        drFile("DESTINATIONFILEPATH") = objFilteredTable(0)("FOLDERPATH")
                                    End If
                                End If
                            End If


                        End If


                        ' For EF entries the file row is added first, and its matching folder row
                        ' is built and added afterwards.
                        dsFile.Tables("CONTAINER").Rows.Add(drFile)
                        directories = dsFile.Tables("FOLDERSTRUCTURE").NewRow
                        directories("PARENTFOLDERPATH") = drw("DIR").ToString
                        directories("DESTINATIONFOLDERPATH") = strFullParentIDPath.ToString
                        ' Because the FILEDETAILS rows were rewritten above, on a dynamic-path EF
                        ' row the DYNPATH test below sees an empty string. CREATEFOLDERPATH is
                        ' therefore not called again, and the Else part copies the new FOLDERPATH
                        ' when BLNDYNPATH is True.
                        If objFilteredTable.Count > 0 Then
                            ' Folder metadata mirrors the file's details: DESC becomes FOLDERDESC
                            ' and DOCNOTES becomes NOTES.
                            directories("FOLDERDESC") = objFilteredTable(0)("DESC")
                            directories("SECTIONID") = objFilteredTable(0)("SECTION")
                            directories("PROFID") = objFilteredTable(0)("PROFILEID")
                            directories("FLAGID") = objFilteredTable(0)("FLAGID")
                            directories("WFID") = objFilteredTable(0)("WFID")
                            directories("NOTES") = objFilteredTable(0)("DOCNOTES")
                            Dim NewFolderIdPath As String
                            If rdgFiling.SelectedIndex = 1 Then
                                If objFilteredTable(0)("DYNPATH") IsNot DBNull.Value AndAlso objFilteredTable(0)("DYNPATH") <> "" Then
                                    Dim ColName As New ArrayList
                                    Dim ColValue As New ArrayList
                                    Dim paramPosition As New ArrayList
                                    Dim OutputColumns As New ArrayList
                                    Dim paramDbType As New ArrayList
                                    Dim paramSize As New ArrayList
                                    Dim NewFolderPath As String = ""
                                    Dim strSplitDynPath As String() = New String(1) {}
                                    strSplitDynPath = GetPath(IO.Path.GetFileName(objFilteredTable(0)("FOLDERPATH")), "N").Split(">")
                                    Dim bytCreateFolderId As Boolean = True
                                    If strSplitDynPath(0).Contains("FALSE") Then
                                        bytCreateFolderId = False
                                        Dim drpropformat = PropProf.dtProfPropMap.[Select]("MAPPEDTO='BASLOC'")
                                        If drpropformat.Count > 0 Then
                                            NewFolderPath = drpropformat(0)("FORMATNAME").ToString + "\" & objFilteredTable(0)("DYNPATH")
                                        End If
                                    Else
                                        NewFolderPath = objFilteredTable(0)("DYNPATH")
                                        bytCreateFolderId = True
                                    End If
                                    Dim strpropvalue As String = ""
                                    Dim strPropId As String = ""
                                    Dim strProppath As String = ""
                                    PropProf.GetFilePropIdPropval(drw("PATH").ToString, strPropId, strpropvalue, strProppath, False, 1)
                                    ColName.Add("FOLDERPATH")
                                    ColValue.Add(NewFolderPath + "\")
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(255)
                                    If bytCreateFolderId Then
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(IO.Path.GetFileName(objFilteredTable(0)("FOLDERPATH")) + "\")
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    Else
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(DBNull.Value)
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    End If
                                    ColName.Add("UID")
                                    ColValue.Add(strUserId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(6)

                                    ColName.Add("FOLDERIDPATH")
                                    ColValue.Add(DBNull.Value)
                                    paramPosition.Add(2)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(10)

                                    ColName.Add("PROPROPERTYIDS")
                                    ColValue.Add(strPropId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(strPropId.Length)

                                    ColName.Add("PROPROPERTYVALS")
                                    ColValue.Add(strpropvalue)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.NVarChar)
                                    paramSize.Add(strpropvalue.Length)
                                    ColName.Add("PROFID")
                                    If objFilteredTable.Count > 0 Then
                                        ColValue.Add(objFilteredTable(0)("PROFILEID"))
                                    Else
                                        ColValue.Add(DBNull.Value)
                                    End If
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(6)


                                    objDB.storeProcedureNonQuery("CREATEFOLDERPATH", ColName, ColValue, paramPosition, OutputColumns, paramDbType, paramSize)
                                    NewFolderIdPath = OutputColumns(0).ToString
                                    directories("DESTINATIONFOLDERPATH") = NewFolderIdPath
                                    Dim objFilteredDoc = From w In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where w.Item("FILEPATH").ToString.Equals(drw("PATH").ToString, StringComparison.InvariantCultureIgnoreCase)
                                    If objFilteredDoc.Count > 0 Then
                                        For Each drFiledetails As DataRow In objFilteredDoc
                                            drFiledetails("DYNPATH") = ""
                                            drFiledetails("FOLDERPATH") = NewFolderIdPath
                                        Next
                                        PropProf.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                    End If
                                Else
                                    If objFilteredTable(0)("BLNDYNPATH") IsNot DBNull.Value AndAlso objFilteredTable(0)("BLNDYNPATH") = True Then
                                        directories("DESTINATIONFOLDERPATH") = objFilteredTable(0)("FOLDERPATH")
                                    End If
                                End If
                            End If

                        End If

                        ' FOLDERID here is the running counter, not an id from the database; the
                        ' counter is incremented right after, so the next folder row gets the next
                        ' number.
                        directories("FOLDERID") = iFolderCnt
                        directories("FOLDERNAME") = drw("NAME").ToString
                        directories("FOLDERHEADER") = strFolderHeader
                        directories("SFOLDERPATH") = drw("PATH").ToString
                        directories("FILEFOLDER") = drw("FILEFOLDER").ToString
                        iFolderCnt = iFolderCnt + 1
                        ' With chkOriSystem checked, a stored CREATEDDATE, when present, fills the
                        ' created, modified and accessed dates alike. Otherwise the directory's
                        ' creation and last-write times are read, and the accessed date is left
                        ' null.
                        If chkOriSystem.Checked = True Then
                            ' Errors while reading dates are logged and swallowed, so the folder
                            ' row is still added with whatever date columns were already set.
                            Try
                                If Not drw("CREATEDDATE") Is DBNull.Value Then
                                    directories("FOLDERCREATEDATE") = drw("CREATEDDATE")
                                    directories("FOLDERMODIFIEDDATE") = drw("CREATEDDATE")
                                    directories("FOLDERACCESSEDDATE") = drw("CREATEDDATE")
                                Else
                                    Dim FileInfo As DirectoryInfo = New DirectoryInfo(drw("PATH"))
                                    directories("FOLDERCREATEDATE") = FileInfo.CreationTime
                                    directories("FOLDERMODIFIEDDATE") = FileInfo.LastWriteTime
                                    directories("FOLDERACCESSEDDATE") = DBNull.Value
                                End If
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If show_error = True Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        Else
                            ' Unchecked, only the last-write time is kept; the created and
                            ' accessed dates are null.
                            Try
                                Dim FileInfo As DirectoryInfo = New DirectoryInfo(drw("PATH"))
                                directories("FOLDERCREATEDATE") = DBNull.Value
                                directories("FOLDERMODIFIEDDATE") = FileInfo.LastWriteTime
                                directories("FOLDERACCESSEDDATE") = DBNull.Value
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If show_error = True Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        End If
                        dsFile.Tables("FOLDERSTRUCTURE").Rows.Add(directories)


                    ElseIf drw("FILEFOLDER") = "DF" Or drw("FILEFOLDER") = "FF" Then
                        ' intMultiProperty starts at 1, so a plain file produces exactly one
                        ' CONTAINER row.
                        Dim intMultiProperty As Integer = 1
                        Dim blnMultiple As Boolean = False
                        Dim objFilteredTabledf = From t In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where t.Item("FILEPATH").ToString.Equals(drw("PATH").ToString, StringComparison.InvariantCultureIgnoreCase) Select t

                        ' Multiple copies are checked only when a details row exists and its
                        ' BLNDYNPATH text, upper-cased, is TRUE. A null flag converts to an empty
                        ' string and fails the test.
                        If objFilteredTabledf.Count > 0 AndAlso objFilteredTabledf(0)("BLNDYNPATH").ToString.ToUpperInvariant = "TRUE" Then
                            blnMultiple = PropProf.isMultipleProperties(drw("PATH"), intMultiProperty)
                        End If
                        ' Resetting the count to 1 when blnMultiple is False makes the loop below
                        ' run exactly once, whatever value intMultiProperty holds after
                        ' isMultipleProperties.
                        If Not blnMultiple Then
                            intMultiProperty = 1
                        End If
                        ' With blnMultiple True and intMultiProperty 3, iteration 0 writes to
                        ' dsFile and iterations 1 and 2 write to arrdsfile(0) and arrdsfile(1).
                        ' arrdsfile must therefore already hold at least intMultiProperty - 1
                        ' datasets.
                        For iCount = 0 To intMultiProperty - 1
                            If iCount > 0 Then
                                ' dsFile2 is a form-level variable used as the working dataset for
                                ' the current extra copy; it is stored back into the same
                                ' arrdsfile slot at the end of the iteration.
                                dsFile2 = arrdsfile(iCount - 1)
                            End If
                            If iCount = 0 Then
                                drFile = dsFile.Tables("CONTAINER").NewRow
                            Else
                                drFile = dsFile2.Tables("CONTAINER").NewRow
                            End If
                            ' Size is read from disk only when the path exists as a file; a
                            ' missing file gets size 0 instead of an error.
                            If File.Exists(drw("PATH")) Then
                                drFile("FILESIZE") = FileLen(drw("PATH").ToString)
                            Else
                                drFile("FILESIZE") = 0
                            End If
                            If drw("FILEFOLDER") = "DF" Then
                                ' DF rows all hang under the fixed parent path \File, while FF
                                ' rows keep the source row's DIR and DIRID.
                                drFile("PARENTFOLDERPATH") = "\File"
                                drFile("PARENTFOLDERIDPATH") = "\File"

                            ElseIf drw("FILEFOLDER") = "FF" Then
                                drFile("PARENTFOLDERPATH") = drw("DIR").ToString
                                drFile("PARENTFOLDERIDPATH") = drw("DIRID").ToString
                            End If
                            drFile("FILEID") = ""
                            ' Only the first copy keeps the source name. Later copies are named by
                            ' GetMappedFileName_multi from the path, the copy index and the
                            ' original name.
                            If iCount = 0 Then
                                drFile("FILENAME") = drw("NAME").ToString
                            Else
                                drFile("FILENAME") = PropProf.GetMappedFileName_multi(drw("PATH"), iCount, drw("NAME").ToString)
                            End If

                            drFile("FOLDERID") = strFolderHeader
                            drFile("VERSIONNOTE") = txtVersionNote.Text.Trim
                            drFile("SFILEPATH") = drw("PATH").ToString
                            drFile("DESTINATIONFILEPATH") = strFullParentIDPath.ToString
                            drFile("FILEFOLDER") = drw("FILEFOLDER").ToString
                            ' Without a details row, the copy keeps the default destination, and
                            ' no notes, section, profile, flag, workflow or OCR flag are set.
                            If objFilteredTabledf.Count > 0 Then
                                If iCount = 0 Then
                                    drFile("NOTES") = objFilteredTabledf(0)("DOCNOTES")
                                    drFile("FILEDESC") = objFilteredTabledf(0)("DESC")
                                Else
                                    ' Later copies take notes and description from the _multi
                                    ' mappers, which receive the copy index, the bare file name
                                    ' and the first copy's value.
                                    drFile("NOTES") = PropProf.GetMappedDocNotes_multi(drw("PATH"), iCount, IO.Path.GetFileName(drw("PATH")), objFilteredTabledf(0)("DOCNOTES"))
                                    drFile("FILEDESC") = PropProf.GetMappedFileDesc_multi(drw("PATH"), iCount, IO.Path.GetFileName(drw("PATH")), objFilteredTabledf(0)("DESC"))
                                End If


                                drFile("SECTIONID") = objFilteredTabledf(0)("SECTION")
                                ' OCR.Import is chosen when the upper-cased path ends in PDF, as
                                ' in C:\scan.pdf; any other ending, such as .docx, gets
                                ' OCR.NotdoOCRImport. Only the path text is checked, not the file
                                ' contents.
                                drFile("OCR_FLAG") = IIf(drw("PATH").ToString.ToUpper(Cl_En).EndsWith("PDF"), OCR.Import, OCR.NotdoOCRImport)
                                drFile("PROFID") = objFilteredTabledf(0)("PROFILEID")
                                drFile("FLAGID") = objFilteredTabledf(0)("FLAGID")
                                drFile("WFID") = objFilteredTabledf(0)("WFID")
                                Dim NewFolderId As String
                                ' Unlike the EF and folder branches, this branch ignores
                                ' rdgFiling: a folder is requested whenever DYNPATH is set or
                                ' multiple copies are being made, even when DYNPATH is empty.
                                If (objFilteredTabledf(0)("DYNPATH") IsNot DBNull.Value AndAlso objFilteredTabledf(0)("DYNPATH") <> "") Or blnMultiple Then
                                    Dim ColName As New ArrayList
                                    Dim ColValue As New ArrayList
                                    Dim paramPosition As New ArrayList
                                    Dim OutputColumns As New ArrayList
                                    Dim paramDbType As New ArrayList
                                    Dim paramSize As New ArrayList
                                    Dim NewFolderPath As String = ""
                                    Dim strSplitDynPath As String() = New String(1) {}
                                    strSplitDynPath = GetPath(IO.Path.GetFileName(objFilteredTabledf(0)("FOLDERPATH")), "N").Split(">")
                                    Dim bytCreateFolderId As Boolean = True
                                    ' The first copy uses the stored DYNPATH, and later copies ask
                                    ' GetMappedDynamicLocation_multi for their own location, so
                                    ' each copy can be filed in a different folder. The FALSE test
                                    ' and the BASLOC prefix apply to both cases.
                                    If iCount = 0 Then
                                        If strSplitDynPath(0).Contains("FALSE") Then
                                            bytCreateFolderId = False
                                            Dim drpropformat = PropProf.dtProfPropMap.[Select]("MAPPEDTO='BASLOC'")
                                            If drpropformat.Count > 0 Then
                                                NewFolderPath = drpropformat(0)("FORMATNAME").ToString + "\" & objFilteredTabledf(0)("DYNPATH")
                                            End If
                                        Else
                                            NewFolderPath = objFilteredTabledf(0)("DYNPATH")
                                            bytCreateFolderId = True
                                        End If
                                    Else
                                        Dim folderstructureFCurr As String = PropProf.GetMappedDynamicLocation_multi(drw("PATH"), iCount, IO.Path.GetFileName(drw("PATH")))
                                        If strSplitDynPath(0).Contains("FALSE") Then
                                            bytCreateFolderId = False
                                            Dim drpropformat = PropProf.dtProfPropMap.[Select]("MAPPEDTO='BASLOC'")
                                            If drpropformat.Count > 0 Then
                                                NewFolderPath = drpropformat(0)("FORMATNAME").ToString + "\" + folderstructureFCurr
                                            End If
                                        Else
                                            NewFolderPath = folderstructureFCurr
                                            bytCreateFolderId = True
                                        End If
                                    End If

                                    Dim strpropvalue As String = ""
                                    Dim strPropId As String = ""
                                    Dim strProppath As String = ""
                                    ' Here blnMultiple and iCount are passed, so the properties
                                    ' sent can differ per copy; the EF and folder branches pass
                                    ' False and 1.
                                    PropProf.GetFilePropIdPropval(drw("PATH").ToString, strPropId, strpropvalue, strProppath, blnMultiple, iCount)
                                    ColName.Add("FOLDERPATH")
                                    ColValue.Add(NewFolderPath + "\")
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(255)
                                    If bytCreateFolderId Then
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(IO.Path.GetFileName(objFilteredTabledf(0)("FOLDERPATH")) + "\")
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    Else
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(DBNull.Value)
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    End If
                                    ColName.Add("UID")
                                    ColValue.Add(strUserId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(6)

                                    ColName.Add("FOLDERIDPATH")
                                    ColValue.Add(DBNull.Value)
                                    paramPosition.Add(2)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(10)

                                    ColName.Add("PROPROPERTYIDS")
                                    ColValue.Add(strPropId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(strPropId.Length)

                                    ColName.Add("PROPROPERTYVALS")
                                    ColValue.Add(strpropvalue)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.NVarChar)
                                    paramSize.Add(strpropvalue.Length)
                                    ColName.Add("PROFID")
                                    If objFilteredTabledf.Count > 0 Then
                                        ColValue.Add(objFilteredTabledf(0)("PROFILEID").ToString)
                                    Else
                                        ColValue.Add(DBNull.Value)
                                    End If
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(6)


                                    ' The procedure is called once per copy, so a file with three
                                    ' property sets makes three CREATEFOLDERPATH calls, each with
                                    ' its own folder path and properties.
                                    objDB.storeProcedureNonQuery("CREATEFOLDERPATH", ColName, ColValue, paramPosition, OutputColumns, paramDbType, paramSize)
                                    NewFolderId = OutputColumns(0).ToString
                                    drFile("DESTINATIONFILEPATH") = NewFolderId
                                    ' FILEDETAILS is rewritten only for single-copy files. For
                                    ' multiple copies the rows keep DYNPATH and FOLDERPATH, which
                                    ' each later iteration reads again through the deferred query
                                    ' for the GetPath split and the FOLDERID parameter.
                                    If blnMultiple = False Then

                                        Dim objFilteredDoc = From w In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where w.Item("FILEPATH").ToString.Equals(drw("PATH").ToString, StringComparison.InvariantCultureIgnoreCase)
                                        If objFilteredDoc.Count > 0 Then
                                            For Each drFiledetails As DataRow In objFilteredDoc
                                                drFiledetails("DYNPATH") = ""
                                                drFiledetails("FOLDERPATH") = NewFolderId
                                            Next
                                            PropProf.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                        End If

                                    End If

                                Else
                                    ' When no folder is requested, a True BLNDYNPATH points the
                                    ' copy at the stored FOLDERPATH.
                                    If objFilteredTabledf(0)("BLNDYNPATH") IsNot DBNull.Value AndAlso objFilteredTabledf(0)("BLNDYNPATH") = True Then
                                        drFile("DESTINATIONFILEPATH") = objFilteredTabledf(0)("FOLDERPATH")
                                    End If
                                End If
                            End If
                            ' HASHCODEB is copied unchanged from the source row; the thumbnail
                            ' starts null and the page count starts at zero.
                            drFile("HASHCODEB") = drw("HASHCODEB")
                            drFile("THUMBNAIL") = DBNull.Value
                            drFile("PAGECOUNT") = 0
                            ' MSG and EML files are handled as if chkOriSystem were checked. The
                            ' test uses the extension of FILENAME, which for later copies is the
                            ' mapped name.
                            If chkOriSystem.Checked = True Or IO.Path.GetExtension(drFile("FILENAME")).ToString.ToUpper = ".MSG" Or IO.Path.GetExtension(drFile("FILENAME")).ToString.ToUpper = ".EML" Then
                                Try
                                    ' A stored CREATEDDATE supplies both the created and modified
                                    ' dates, and the accessed date is set to the current time;
                                    ' without it, the times are read from the file on disk.
                                    If Not drw("CREATEDDATE") Is DBNull.Value Then
                                        drFile("FILECREATEDDATE") = drw("CREATEDDATE")
                                        drFile("FILEMODIFIEDDATE") = drw("CREATEDDATE")
                                        drFile("FILEACCESSEDDATE") = Date.Now
                                    Else
                                        Dim FileInfo As FileInfo = New FileInfo(drw("PATH"))
                                        drFile("FILECREATEDDATE") = FileInfo.CreationTime
                                        drFile("FILEMODIFIEDDATE") = FileInfo.LastWriteTime
                                        drFile("FILEACCESSEDDATE") = DBNull.Value
                                    End If
                                Catch ex As Exception
                                    WriteLog(ex.ToString)
                                    If show_error = True Then
                                        MsgBox(ex.ToString)
                                    End If
                                End Try

                            Else
                                ' When the box is unchecked and the file is neither MSG nor EML,
                                ' only the last-write time is recorded; a failure is logged and
                                ' the row is still added.
                                Try
                                    Dim FileInfo As FileInfo = New FileInfo(drw("PATH"))
                                    drFile("FILECREATEDDATE") = DBNull.Value
                                    drFile("FILEMODIFIEDDATE") = FileInfo.LastWriteTime
                                    drFile("FILEACCESSEDDATE") = DBNull.Value
                                Catch ex As Exception
                                    WriteLog(ex.ToString)
                                    If show_error = True Then
                                        MsgBox(ex.ToString)
                                    End If
                                End Try
                            End If
                            ' Copy 0 goes into dsFile; each later copy goes into the dataset taken
                            ' from arrdsfile and is written back to that same slot.
                            If iCount = 0 Then
                                dsFile.Tables("CONTAINER").Rows.Add(drFile)
                            Else
                                dsFile2.Tables("CONTAINER").Rows.Add(drFile)
                            End If
                            If iCount > 0 Then
                                arrdsfile(iCount - 1) = dsFile2
                            End If
                        Next
                        ' Both viewer controls are told to release their document after every DF
                        ' or FF source row, once all of its copies are built.
                        DvDocViewer1.ReleaseGDPImage()
                        DvPDFViewer1.CloseDoc()
                    Else

                        ' Folder rows match details rows whose FILEPATH is empty as well as rows
                        ' equal to the folder path, so drFolder1(0) can be a blank-path row if one
                        ' comes first in table order.
                        Dim drFolder1 = From f1 In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where f1.Item("FILEPATH").Equals("", StringComparison.InvariantCultureIgnoreCase) Or f1.Item("FILEPATH").ToString.Equals(drw("PATH"), StringComparison.InvariantCultureIgnoreCase) Select f1
                        directories = dsFile.Tables("FOLDERSTRUCTURE").NewRow
                        directories("PARENTFOLDERPATH") = drw("DIR").ToString
                        ' Unlike the EF branch, folder rows also record PARENTFOLDERIDPATH from
                        ' DIRID.
                        directories("PARENTFOLDERIDPATH") = drw("DIRID").ToString
                        directories("FOLDERID") = iFolderCnt
                        directories("FOLDERNAME") = drw("NAME").ToString
                        directories("FOLDERHEADER") = strFolderHeader

                        directories("SFOLDERPATH") = drw("PATH").ToString
                        directories("DESTINATIONFOLDERPATH") = strFullParentIDPath.ToString
                        directories("FILEFOLDER") = drw("FILEFOLDER").ToString


                        If drFolder1.Count > 0 Then
                            directories("FOLDERDESC") = drFolder1(0)("DESC")
                            directories("SECTIONID") = drFolder1(0)("SECTION")
                            directories("PROFID") = drFolder1(0)("PROFILEID")
                            directories("FLAGID") = drFolder1(0)("FLAGID")
                            directories("WFID") = drFolder1(0)("WFID")
                            directories("NOTES") = drFolder1(0)("DOCNOTES")
                            Dim NewFolderIdPath As String
                            ' The dynamic-folder block matches the EF one, with the new id stored
                            ' in DESTINATIONFOLDERPATH. The FILEDETAILS rewrite at its end touches
                            ' only rows whose FILEPATH equals this folder's path, not the
                            ' blank-path rows matched above.
                            If rdgFiling.SelectedIndex = 1 Then
                                If drFolder1(0)("DYNPATH") IsNot DBNull.Value AndAlso drFolder1(0)("DYNPATH") <> "" Then
                                    Dim ColName As New ArrayList
                                    Dim ColValue As New ArrayList
                                    Dim paramPosition As New ArrayList
                                    Dim OutputColumns As New ArrayList
                                    Dim paramDbType As New ArrayList
                                    Dim paramSize As New ArrayList
                                    Dim NewFolderPath As String = ""
                                    Dim strSplitDynPath As String() = New String(1) {}
                                    strSplitDynPath = GetPath(IO.Path.GetFileName(drFolder1(0)("FOLDERPATH")), "N").Split(">")
                                    Dim bytCreateFolderId As Boolean = True
                                    If strSplitDynPath(0).Contains("FALSE") Then
                                        bytCreateFolderId = False
                                        Dim drpropformat = PropProf.dtProfPropMap.[Select]("MAPPEDTO='BASLOC'")
                                        If drpropformat.Count > 0 Then
                                            NewFolderPath = drpropformat(0)("FORMATNAME").ToString + "\" & drFolder1(0)("DYNPATH")
                                        End If
                                    Else
                                        NewFolderPath = drFolder1(0)("DYNPATH")
                                        bytCreateFolderId = True
                                    End If
                                    Dim strpropvalue As String = ""
                                    Dim strPropId As String = ""
                                    Dim strProppath As String = ""
                                    PropProf.GetFilePropIdPropval(drw("PATH").ToString, strPropId, strpropvalue, strProppath, False, 1)
                                    ColName.Add("FOLDERPATH")
                                    ColValue.Add(NewFolderPath + "\")
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(255)
                                    If bytCreateFolderId Then
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(IO.Path.GetFileName(drFolder1(0)("FOLDERPATH")) + "\")
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    Else
                                        ColName.Add("FOLDERID")
                                        ColValue.Add(DBNull.Value)
                                        paramPosition.Add(1)
                                        paramDbType.Add(SqlDbType.Char)
                                        paramSize.Add(10)
                                    End If
                                    ColName.Add("UID")
                                    ColValue.Add(strUserId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(6)

                                    ColName.Add("FOLDERIDPATH")
                                    ColValue.Add(DBNull.Value)
                                    paramPosition.Add(2)
                                    paramDbType.Add(SqlDbType.Char)
                                    paramSize.Add(10)

                                    ColName.Add("PROPROPERTYIDS")
                                    ColValue.Add(strPropId)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(strPropId.Length)

                                    ColName.Add("PROPROPERTYVALS")
                                    ColValue.Add(strpropvalue)
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.NVarChar)
                                    paramSize.Add(strpropvalue.Length)
                                    ColName.Add("PROFID")
                                    If drFolder1.Count > 0 Then
                                        ColValue.Add(drFolder1(0)("PROFILEID"))
                                    Else
                                        ColValue.Add(DBNull.Value)
                                    End If
                                    paramPosition.Add(1)
                                    paramDbType.Add(SqlDbType.VarChar)
                                    paramSize.Add(6)


                                    objDB.storeProcedureNonQuery("CREATEFOLDERPATH", ColName, ColValue, paramPosition, OutputColumns, paramDbType, paramSize)
                                    NewFolderIdPath = OutputColumns(0).ToString
                                    directories("DESTINATIONFOLDERPATH") = NewFolderIdPath
                                    Dim objFilteredDoc = From w In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where w.Item("FILEPATH").ToString.Equals(drw("PATH").ToString, StringComparison.InvariantCultureIgnoreCase)
                                    If objFilteredDoc.Count > 0 Then
                                        For Each drFiledetails As DataRow In objFilteredDoc
                                            drFiledetails("DYNPATH") = ""
                                            drFiledetails("FOLDERPATH") = NewFolderIdPath
                                        Next
                                        PropProf.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                    End If
                                Else
                                    If drFolder1(0)("BLNDYNPATH") IsNot DBNull.Value AndAlso drFolder1(0)("BLNDYNPATH") = True Then
                                        directories("DESTINATIONFOLDERPATH") = drFolder1(0)("FOLDERPATH")
                                    End If
                                End If
                            End If

                        End If


                        ' The counter advances for every folder row, including those without a
                        ' details match, which keeps FOLDERID numbers consecutive across both
                        ' branches.
                        iFolderCnt = iFolderCnt + 1

                        ' For folders with chkOriSystem checked, all three times come from the
                        ' directory itself, including last access; CREATEDDATE is not consulted in
                        ' this branch.
                        If chkOriSystem.Checked = True Then
                            Try
                                Dim FileInfo As DirectoryInfo = New DirectoryInfo(drw("PATH"))
                                directories("FOLDERCREATEDATE") = FileInfo.CreationTime
                                directories("FOLDERMODIFIEDDATE") = FileInfo.LastWriteTime
                                directories("FOLDERACCESSEDDATE") = FileInfo.LastAccessTime
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If show_error = True Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        Else
                            Try
                                Dim FileInfo As DirectoryInfo = New DirectoryInfo(drw("PATH"))
                                directories("FOLDERCREATEDATE") = DBNull.Value
                                directories("FOLDERMODIFIEDDATE") = FileInfo.LastWriteTime
                                directories("FOLDERACCESSEDDATE") = DBNull.Value
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If show_error = True Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try
                        End If
                        ' The folder row is added even when reading its times failed and left the
                        ' date columns unset.
                        dsFile.Tables("FOLDERSTRUCTURE").Rows.Add(directories)
                    End If

                End If

            Next

        Catch ex As Exception
            ' Any exception not handled by an inner Try lands here: the remaining SOURCE rows are
            ' not processed, rows already added stay in dsFile, and the error is logged and shown
            ' only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


End Class
