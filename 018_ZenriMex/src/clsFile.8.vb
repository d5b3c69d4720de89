' Inserts one file into the database by building the parameter set for the NEWFILE stored
' procedure from a single row of the shared dsFile CONTAINER table and running it. Values come
' from that row, from the FILEPROPERTIES rows that share its path, from the first
' DESTINATIONFOLDER row, and from shared mode flags such as blnImport, blnScan, blnDragOrCopy,
' blnCreateVersion and blnKeepBoth. strDestPath and strMaxFileID must be set before the call,
' because the folder id and the FILEID value are taken from them. After the procedure runs, the
' first output value links a pending AI transaction log row and, in keep-both mode, replaces
' strMaxFileID and fills strMaxFileName.
#Region " Imports "
Imports System.IO
Imports System.Collections
Imports System.Data.SqlClient
Imports System.Text
Imports MelranexBL.mainmodule
Imports DevExpress.Data.Filtering
Imports DVCommon

#End Region
Partial Public Class clsFile
    'stores the destination path for checkin and new file
    Private Shared strDestPath As String
    ''' <summary>
    ''' strMaxFileID is sent as FILEID and recorded against the source path after the insert; in
    ''' keep-both mode it is overwritten with the procedure's first output value, and strMaxFileName
    ''' is read back from CONTAINER for that id.
    ''' </summary>
    Public Shared strMaxFileID, strMaxFileName As String
#Region " Methods "

    ''' <summary>
    ''' intFileIndex must be a valid row index into dsFile CONTAINER; every per-file value below is
    ''' read from that one row.
    ''' </summary>
    Private Shared Function DuplicateFileUpdate(ByVal intFileIndex As Integer) As Boolean
        Try
            Dim strFileName As String = dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SFILEPATH")
            ' The bare name is used as SRCFLID except for server watch-folder imports, e.g.
            ' "C:\in\report.pdf" gives "report".
            strFileName = IO.Path.GetFileNameWithoutExtension(strFileName)
            Dim ArrSParam, ArrTParam, ArrLParam, ArrOutParam, ArrDBParam, ArrSize As ArrayList

            Dim sfilePath As String = dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SFILEPATH").ToString()
            Dim drProfProperties() As DataRow
            ' Single quotes are doubled so that a path containing an apostrophe does not break the
            ' DataTable filter expression.
            drProfProperties = (dsFile.Tables("FILEPROPERTIES").Select("SFILEPATH = '" & Replace(sfilePath, "'", "''") & "'"))
            ' The six lists are parallel: each parameter adds one entry to each list, so index i
            ' in every list describes the same parameter, and a skipped Add in one list shifts
            ' every later parameter.
            ArrSParam = New ArrayList
            ArrTParam = New ArrayList
            ArrLParam = New ArrayList
            ArrOutParam = New ArrayList
            ArrDBParam = New ArrayList
            ArrSize = New ArrayList

            ArrSParam.Add("OPERATION")
            ' OPERATION is chosen by precedence: import wins over scan, then copy, then cut.
            If blnImport Then
                ArrTParam.Add("IMPORT")
            ElseIf blnScan Then
                ArrTParam.Add("SCAN")
            ElseIf blnDragOrCopy AndAlso blnFlagDragCopy OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                ArrTParam.Add("COPY")
            ElseIf (blnDragOrCopy AndAlso blnFlagDragCopy = False) OrElse strCutorCopy.ToUpper(Cl_En) = "CUT" Then
                ArrTParam.Add("CUT")
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarChar)
            ArrSize.Add(10)

            ArrSParam.Add("FILE_STATUS")
            ' Neither flag gives OVERWRITE, version only gives NEWVERSION, and keep-both only
            ' gives KEEPBOTH.
            If (Not blnCreateVersion And Not blnKeepBoth) Then
                ArrTParam.Add("OVERWRITE")
            ElseIf (blnCreateVersion And Not blnKeepBoth) Then
                ArrTParam.Add("NEWVERSION")
            ElseIf (Not blnCreateVersion) And blnKeepBoth Then
                ArrTParam.Add("KEEPBOTH")
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarChar)
            ArrSize.Add(10)

            ArrSParam.Add("SRCFLID")
            ' A server watch-folder import already has a FILEID on the row, so that id is sent in
            ' place of the file name.
            If blnImport AndAlso blnWatchFolder AndAlso blnServerWF Then
                ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILEID"))
            Else
                ArrTParam.Add(strFileName)
            End If

            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(15)
            ArrSParam.Add("FID")
            ' For example, "Root\Sub\Leaf" sends "Leaf"; a path with no backslash is sent whole.
            If InStr(strDestPath, "\") <> 0 Then
                ArrTParam.Add(strDestPath.Substring(strDestPath.ToString.LastIndexOf("\") + 1))
            Else
                ArrTParam.Add(strDestPath)
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("FNAME")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILENAME"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ArrSize.Add(255)
            ArrSParam.Add("FDESC")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILEDESC"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ArrSize.Add(500)
            ArrSParam.Add("FSIZE")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILESIZE"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Float)
            ArrSize.Add(8)
            ArrSParam.Add("UID")
            ArrTParam.Add(strUserId)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(6)
            ArrSParam.Add("VERNOTE")
            ' Overwrite keeps the row's own version note, while new-version and keep-both both use
            ' the shared strVersionNote.
            If (Not blnCreateVersion And Not blnKeepBoth) Then
                ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("VERSIONNOTE"))
            ElseIf (blnCreateVersion And Not blnKeepBoth) Then
                ArrTParam.Add(strVersionNote)
            ElseIf (Not blnCreateVersion) And blnKeepBoth Then
                ArrTParam.Add(strVersionNote)
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ArrSize.Add(255)
            ' THUMBNAIL's value and size are added only after the branch below, and its size is
            ' the thumbnail's byte length, or 0 when there is none.
            ArrSParam.Add("THUMBNAIL")
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarBinary)
            Dim Page_count As Integer = 0
            Dim ImageSize As Double
            If blnImport OrElse blnWatchFolder Then
                If blnServerWF = False Then
                    ' For a local import or watch folder, the thumbnail is rendered from the file
                    ' on disk at WT by HT. Page_count is passed in and is sent later as PAGECOUNT
                    ' for this same case.
                    Dim data As Byte() = createthumbnailDevexpress(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SFILEPATH").ToString, WT, HT, Page_count, 1)
                    If Not data Is Nothing Then
                        ArrTParam.Add(data)
                        ImageSize = data.Length
                    Else
                        ArrTParam.Add(DBNull.Value)
                        ImageSize = 0
                    End If
                Else
                    ' Server watch-folder files and all other operations reuse the thumbnail
                    ' already stored on the row.
                    ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("THUMBNAIL"))
                    If dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("THUMBNAIL") IsNot DBNull.Value Then
                        ImageSize = CType(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("THUMBNAIL"), Byte()).Length
                    Else
                        ImageSize = 0
                    End If
                End If
            Else
                ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("THUMBNAIL"))
                If dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("THUMBNAIL") IsNot DBNull.Value Then
                    ImageSize = (CType(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("THUMBNAIL"), Byte())).Length
                Else
                    ImageSize = 0
                End If
            End If

            ArrSize.Add(ImageSize)
            ArrSParam.Add("NOTES")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("NOTES"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ' NOTES size is the character length of the text, or 0 when the row holds DBNull.
            If IsDBNull(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("NOTES")) Then
                ArrSize.Add(0)
            Else
                ArrSize.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("NOTES").ToString.Length)
            End If
            ArrSParam.Add("LINKTO")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("LINKTO"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("PAGECOUNT")
            ' The PAGECOUNT branches mirror the THUMBNAIL ones, so the count sent matches the
            ' source of the thumbnail. A DBNull count on the row becomes 0.
            If blnImport OrElse blnWatchFolder Then
                If blnServerWF = False Then
                    ArrTParam.Add(Page_count)
                Else
                    ArrTParam.Add(IIf(IsDBNull(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("PAGECOUNT")), 0, dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("PAGECOUNT")))
                End If
            Else
                ArrTParam.Add(IIf(IsDBNull(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("PAGECOUNT")), 0, dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("PAGECOUNT")))
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Int)
            ArrSize.Add(4)
            ArrSParam.Add("OCRFLAG")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("OCR_FLAG"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.SmallInt)
            ArrSize.Add(2)
            ArrSParam.Add("SECTIONID")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SECTIONID"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("SEID")
            ' DESTINATIONFOLDER must hold at least one row; the security and audit settings all
            ' come from its first row.
            ArrTParam.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0).Item("SECURITYID").ToString)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("ATID")
            ' Both branches give the same result: an inheriting folder passes its own AUDITID,
            ' otherwise the fixed default audit id is used, so the import or scan test does not
            ' change the value.
            If blnImport = True Or blnScan = True Then
                If CBool(dsFile.Tables("DESTINATIONFOLDER").Rows(0).Item("AUDITINHERIT")) Then
                    ArrTParam.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0).Item("AUDITID").ToString)
                Else
                    ArrTParam.Add("AT00000001")
                End If
            Else
                If CBool(dsFile.Tables("DESTINATIONFOLDER").Rows(0).Item("AUDITINHERIT")) Then
                    ArrTParam.Add(dsFile.Tables("DESTINATIONFOLDER").Rows(0).Item("AUDITID").ToString)
                Else
                    ArrTParam.Add("AT00000001")
                End If
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("USERPROFILEDECISION")
            ArrTParam.Add(strUPDecision)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("PROFILEID")
            ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("PROFID"))
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(6)
            ArrSParam.Add("PROPERTYIDS")
            ' IDs are comma-joined with a trailing comma, e.g. P1 and P2 give "P1,P2,"; DBNull is
            ' sent when the file has no property rows.
            If drProfProperties.Count > 0 Then
                Dim strUDIDx As String = String.Empty
                For Each dr As DataRow In drProfProperties
                    strUDIDx = strUDIDx & dr.Item("PROPERTYID") & ","
                Next
                ArrTParam.Add(strUDIDx)
            Else
                ArrTParam.Add(DBNull.Value)
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarChar)
            ArrSize.Add(1000)

            ArrSParam.Add("PROPERTYVALS")
            ' Each trimmed value is followed by a ♠ separator, and strActVal collects only the
            ' separators. If every value trims to empty, the two strings match and DBNull is sent.
            ' For example, values "A" and "" give "A♠♠", while two blanks give "♠♠", which equals
            ' strActVal.
            If drProfProperties.Count > 0 Then
                Dim strProfVal As String = String.Empty
                Dim strActVal As String = String.Empty
                For Each dr As DataRow In drProfProperties
                    strProfVal = strProfVal & dr.Item("PROPERTYVALUE").ToString.Trim & "♠"
                    strActVal = strActVal & "♠"
                Next
                If strActVal = strProfVal Then
                    ArrTParam.Add(DBNull.Value)
                Else
                    ArrTParam.Add(strProfVal)
                End If
            Else
                ArrTParam.Add(DBNull.Value)
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ArrSize.Add(1000)
            ' Import, scan, copy and cut all add the same three date parameters: CREATEDDATE from
            ' the row's file date, with MODIFIEDDATE and ACCESSEDDATE as DBNull.
            If blnImport = True Or blnScan = True Then
                ArrSParam.Add("CREATEDDATE")
                If dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILECREATEDDATE") IsNot DBNull.Value Then
                    Dim dtField As DateTime = New DateTime
                    ' The Boolean result of IsValidSQlDateTime is not checked; dtField starts as a
                    ' default DateTime and is sent as IsValidSQlDateTime leaves it.
                    IsValidSQlDateTime(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILECREATEDDATE"), dtField)
                    ArrTParam.Add(dtField)
                Else
                    ArrTParam.Add(DBNull.Value)
                End If
                ArrLParam.Add(1)
                ArrDBParam.Add(SqlDbType.DateTime)
                ArrSize.Add(8)
                ArrSParam.Add("MODIFIEDDATE")
                ArrTParam.Add(DBNull.Value)
                ArrLParam.Add(1)
                ArrDBParam.Add(SqlDbType.DateTime)
                ArrSize.Add(8)
                ArrSParam.Add("ACCESSEDDATE")
                ArrTParam.Add(DBNull.Value)
                ArrLParam.Add(1)
                ArrDBParam.Add(SqlDbType.DateTime)
                ArrSize.Add(8)
            Else
                If blnDragOrCopy AndAlso blnFlagDragCopy OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                    ArrSParam.Add("CREATEDDATE")
                    If dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILECREATEDDATE") IsNot DBNull.Value Then
                        Dim dtField As DateTime = New DateTime
                        IsValidSQlDateTime(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILECREATEDDATE"), dtField)
                        ArrTParam.Add(dtField)
                    Else
                        ArrTParam.Add(DBNull.Value)
                    End If
                    ArrLParam.Add(1)
                    ArrDBParam.Add(SqlDbType.DateTime)
                    ArrSize.Add(8)
                    ArrSParam.Add("MODIFIEDDATE")
                    ArrTParam.Add(DBNull.Value)
                    ArrLParam.Add(1)
                    ArrDBParam.Add(SqlDbType.DateTime)
                    ArrSize.Add(8)
                    ArrSParam.Add("ACCESSEDDATE")
                    ArrTParam.Add(DBNull.Value)
                    ArrLParam.Add(1)
                    ArrDBParam.Add(SqlDbType.DateTime)
                    ArrSize.Add(8)
                ElseIf ((blnDragOrCopy AndAlso blnFlagDragCopy = False) OrElse strCutorCopy.ToUpper(Cl_En) = "CUT") Then
                    ArrSParam.Add("CREATEDDATE")
                    If dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILECREATEDDATE") IsNot DBNull.Value Then
                        Dim dtField As DateTime = New DateTime
                        IsValidSQlDateTime(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FILECREATEDDATE"), dtField)
                        ArrTParam.Add(dtField)
                    Else
                        ArrTParam.Add(DBNull.Value)
                    End If
                    ArrLParam.Add(1)
                    ArrDBParam.Add(SqlDbType.DateTime)
                    ArrSize.Add(8)
                    ArrSParam.Add("MODIFIEDDATE")
                    ArrTParam.Add(DBNull.Value)
                    ArrLParam.Add(1)
                    ArrDBParam.Add(SqlDbType.DateTime)
                    ArrSize.Add(8)
                    ArrSParam.Add("ACCESSEDDATE")
                    ArrTParam.Add(DBNull.Value)
                    ArrLParam.Add(1)
                    ArrDBParam.Add(SqlDbType.DateTime)
                    ArrSize.Add(8)

                End If
            End If

            ' FILEID is the only parameter marked 3 instead of 1 in ArrLParam, and ArrOutParam(0)
            ' is the value read back after the call.
            ArrSParam.Add("FILEID")
            ArrTParam.Add(strMaxFileID)
            ArrLParam.Add(3)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            Dim _Content() As Byte

            ' A server watch-folder import and a copy send a zero-length byte array, and an import
            ' or scan sends the file's bytes from disk. A cut matches no branch, so _Content stays
            ' Nothing.
            If blnImport AndAlso blnWatchFolder AndAlso blnServerWF Then
                _Content = System.Text.Encoding.ASCII.GetBytes("")
            ElseIf blnImport Or blnScan Then
                _Content = GetBytesFromFile(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SFILEPATH"))
            ElseIf blnDragOrCopy AndAlso blnFlagDragCopy OrElse strCutorCopy.ToUpper(Cl_En) = "COPY" Then
                _Content = System.Text.Encoding.ASCII.GetBytes("")
            End If

            Dim lngLen As Long
            ArrSParam.Add("DOCUMENT")
            ArrTParam.Add(_Content)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarBinary)

            ' The DOCUMENT size is the byte count of the content, or 0 when no content was set.
            If _Content IsNot Nothing Then
                lngLen = _Content.Length
            Else
                lngLen = 0
            End If
            ArrSize.Add(lngLen)

            ' DOCUMENTTYPE is the constant "0", and the retention, series, custom-field, hold and
            ' volume parameters below are always sent as DBNull.
            ArrSParam.Add("DOCUMENTTYPE")
            ArrTParam.Add("0")
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(1)
            ArrSParam.Add("BASEDATE")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.DateTime)
            ArrSize.Add(8)
            ArrSParam.Add("DISPOSITIONDATE")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.DateTime)
            ArrSize.Add(8)
            ArrSParam.Add("SERIESID")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            ArrSParam.Add("CUSTFIELDIDS")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarChar)
            ArrSize.Add(0)
            ArrSParam.Add("CUSTFIElDVALUES")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ArrSize.Add(0)
            ArrSParam.Add("HOLDTYPE")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.VarChar)
            ArrSize.Add(0)
            ArrSParam.Add("HOLDREASON")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.NVarChar)
            ArrSize.Add(0)
            ArrSParam.Add("VOLUME")
            ArrTParam.Add(DBNull.Value)
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Float)
            ArrSize.Add(0)
            ArrSParam.Add("FLAGID")
            ' A FLAGID of -1 is treated like DBNull and sent as DBNull.
            If IsDBNull(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FLAGID")) OrElse dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FLAGID") = -1 Then
                ArrTParam.Add(DBNull.Value)
            Else
                ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("FLAGID"))
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Int)
            ArrSize.Add(4)
            ArrSParam.Add("WFID")
            ' An empty-string WFID is sent as DBNull, the same as a missing one.
            If IsDBNull(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("WFID")) OrElse dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("WFID") = "" Then
                ArrTParam.Add(DBNull.Value)
            Else
                ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("WFID"))
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Char)
            ArrSize.Add(10)
            'Binary Hash Code
            ArrSParam.Add("HASHCODEB")
            ' A DBNull hash or a zero-length hash is sent as DBNull. The Length check is
            ' late-bound on the row value.
            If IsDBNull(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("HASHCODEB")) OrElse (Not dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("HASHCODEB") Is Nothing AndAlso Not dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("HASHCODEB").Length > 0) Then
                ArrTParam.Add(DBNull.Value)
            Else
                ArrTParam.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("HASHCODEB"))
            End If
            ArrLParam.Add(1)
            ArrDBParam.Add(SqlDbType.Binary)
            ArrSize.Add(8)
            ' ArrOutParam goes in empty, and its first element is read below as the procedure's
            ' output.
            objDB.storeProcedureNonQuery("NEWFILE", ArrSParam, ArrTParam, ArrLParam, ArrOutParam, ArrDBParam, ArrSize)
            ' dsAICap is keyed by source file path. When this file has a capture entry, the AILID
            ' from the first row of its META table gets the new file id stamped onto its
            ' AI_TRANSACTLOG row.
            If MelranexBL.mainmodule.dsAICap IsNot Nothing AndAlso MelranexBL.mainmodule.dsAICap.Count > 0 Then
                Dim CheckOutFilePath As String = dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SFILEPATH").ToString()
                If Not MelranexBL.mainmodule.dsAICap(CheckOutFilePath) Is Nothing Then
                    Dim AILogID As Integer = CType(CType(MelranexBL.mainmodule.dsAICap(CheckOutFilePath).Tables("META"), DataTable).Rows(0)("AILID"), Integer)
                    objDB.cmdExecuteNonQuery("UPDATE AI_TRANSACTLOG SET FILEID='" & Replace(ArrOutParam(0).ToString(), "'", "''") & "' WHERE AILID=" & AILogID, Nothing, Nothing, Nothing, Nothing)
                End If
            End If
            ' Only in keep-both mode is strMaxFileID replaced by the procedure's output, so the
            ' checkout update and the path mapping below use the newly created id. Other modes
            ' keep the id set by the caller.
            If (Not blnCreateVersion And blnKeepBoth) Then
                strMaxFileID = ArrOutParam(0).ToString
                strMaxFileName = objDB.cmdExecuteScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID = '" & Replace(strMaxFileID, "'", "''") & "'", False)
            End If
            ' When an add-in checkout runs during an import, the file is marked as checked out by
            ' the current user right after it is inserted.
            If blnAddinsCheckOut AndAlso blnImport Then
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET CHECKOUTFLG =1,CHECKOUTBY ='" & Replace(strUserId, "'", "''") & "' WHERE FILEID ='" & Replace(strMaxFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            End If

            ' Records the source path against the file id so later steps can find the stored file.
            mailEntryIdPathCollection.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex).Item("SFILEPATH"), strMaxFileID)
            ' The lists are emptied after a successful run; on an exception they are left as
            ' filled and are not cleared.
            ArrSParam.Clear()
            ArrTParam.Clear()
            ArrLParam.Clear()
            ArrOutParam.Clear()
            ArrDBParam.Clear()
            ArrSize.Clear()
        Catch ex As Exception
            ' The full exception is logged, shown in a message box only when show_error is True,
            ' and then rethrown to the caller.
            dvCommon.WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Throw ex
        End Try
    End Function

#End Region
End Class
