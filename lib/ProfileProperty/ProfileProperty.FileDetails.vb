Imports System.IO

Partial Public Class ProfileProperty

#Region " The values kept for documents waiting to be filed (dsFl_Prof) "

    ''' <summary>
    ''' Makes dsFl_Prof empty: FILEDETAILS holds one row per document (DOCID, its name, target
    ''' folder, section, description, notes, OCR, flag, workflow, profile, dynamic folder, rights),
    ''' PROPERTIES one row per value (DOCID, PROPERTYID, PROPERTYVALUE).
    ''' </summary>
    Public Sub createDSFl_prof()
        Dim ds As New DataSet("PROFILEDATA")
        Dim dtFile As DataTable = ds.Tables.Add("FILEDETAILS")
        For Each strCol As String In {"DOCID", "FILEPATH", "NAME", "FILENAMEPATH", "FOLDERPATH", "FOLDERNAMEPATH", "SECTION", "DESC",
                                      "DOCNOTES", "WFID", "PROFILEID", "DYNPATH", "BLNDYNPATH", "FILEFOLDER", "TAG", "ATTACH_NMBR", "SFILEPATH"}
            dtFile.Columns.Add(strCol, GetType(String))
        Next
        dtFile.Columns.Add("OCR", GetType(Integer))
        dtFile.Columns.Add("FLAGID", GetType(Integer))
        dtFile.Columns.Add("HASRIGHTS", GetType(Boolean)).DefaultValue = True
        dtFile.Columns.Add("ATTACH_ID", GetType(Integer))
        dtFile.Columns.Add("PROFCNT", GetType(Integer))
        dtFile.Columns.Add("PROFILECODE", GetType(Integer))

        Dim dtValues As DataTable = ds.Tables.Add("PROPERTIES")
        For Each strCol As String In {"DOCID", "FILEPATH", "PROFILEID", "PROPERTYID", "PROPERTYNAME", "PROPERTYVALUE", "DATATYPE", "FILEFOLDER"}
            dtValues.Columns.Add(strCol, GetType(String))
        Next
        dtValues.Columns.Add("REQUIREDFIELD", GetType(Boolean))
        dtValues.Columns.Add("SS_DOCUMENT_ID", GetType(Long))
        dtValues.Columns.Add("PROFCNT", GetType(Integer))
        dsFl_Prof = ds
    End Sub

    Private Shared Function Quote(ByVal value As String) As String
        Return "'" & value.Replace("'", "''") & "'"
    End Function

    Private Function DetailRows(ByVal strDocId As String) As DataRow()
        If dsFl_Prof Is Nothing Then Return New DataRow() {}
        Return dsFl_Prof.Tables("FILEDETAILS").Select("DOCID=" & Quote(strDocId))
    End Function

    Private Function ValueRows(ByVal strDocId As String) As DataRow()
        If dsFl_Prof Is Nothing Then Return New DataRow() {}
        Return dsFl_Prof.Tables("PROPERTIES").Select("DOCID=" & Quote(strDocId))
    End Function

    ''' <summary>
    ''' Keeps what the host shows for a document (name, target folder, section, description, OCR,
    ''' notes, flag, workflow) together with the grid's profile and values (or dtValues), replacing
    ''' what was kept for it. blnFolder marks a folder dropped for import; with blnWithProperties
    ''' False only the details are kept. The profile's dynamic folder (DYNLOC) is worked out from
    ''' the values.
    ''' </summary>
    Public Sub setFiledetailsprofiledata(ByVal strDocId As String, ByVal strName As String, ByVal strFolderPath As String, ByVal objSection As Object,
                                         ByVal strDesc As String, ByVal strFileNamePath As String, ByVal ocr As OCRProf, ByVal strNotes As String,
                                         Optional ByVal intFlag As Integer = -1, Optional ByVal objWFID As Object = Nothing, Optional ByVal strTag As String = "",
                                         Optional ByVal blnAICapture As Boolean = False, Optional ByVal blnFolder As Boolean = False,
                                         Optional ByVal blnWithProperties As Boolean = True, Optional ByVal dtValues As DataTable = Nothing)
        Try
            If strDocId Is Nothing Then Exit Sub
            If dsFl_Prof Is Nothing Then createDSFl_prof()
            gvProfile.CloseEditor()
            gvProfile.UpdateCurrentRow()
            Dim dtFile As DataTable = dsFl_Prof.Tables("FILEDETAILS")
            Dim dtProps As DataTable = dsFl_Prof.Tables("PROPERTIES")
            Dim blnHadRights As Boolean = True
            For Each dr As DataRow In DetailRows(strDocId)
                If Not IsDBNull(dr("HASRIGHTS")) Then blnHadRights = CBool(dr("HASRIGHTS"))
                dtFile.Rows.Remove(dr)
            Next
            If blnWithProperties Then
                For Each dr As DataRow In ValueRows(strDocId)
                    dtProps.Rows.Remove(dr)
                Next
            End If

            Dim lngDocId As Long
            Dim blnNumeric As Boolean = Long.TryParse(strDocId, lngDocId)
            Dim strFileFolder As String = If(blnFolder, "DF", "FF")
            Dim strProfile As String = ProfileId
            Dim values As DataTable = If(dtValues, GridValues())

            If blnWithProperties Then
                Dim names As New Dictionary(Of String, DataRow)
                For Each dr As DataRow In dtProp.Rows
                    If dr.RowState <> DataRowState.Deleted AndAlso Not names.ContainsKey(dr("PROPERTYID").ToString) Then names(dr("PROPERTYID").ToString) = dr
                Next
                For Each v As DataRow In values.Rows
                    Dim row As DataRow = dtProps.NewRow
                    row("DOCID") = strDocId
                    row("FILEPATH") = strDocId
                    row("PROFILEID") = strProfile
                    row("PROPERTYID") = v("PROPERTYID")
                    row("PROPERTYVALUE") = v("PROPERTYVALUE")
                    row("FILEFOLDER") = strFileFolder
                    Dim prop As DataRow = Nothing
                    If names.TryGetValue(v("PROPERTYID").ToString, prop) Then
                        row("PROPERTYNAME") = prop("PROPERTYNAME")
                        row("DATATYPE") = prop("DATATYPE")
                        row("REQUIREDFIELD") = CBoolValue(prop("REQUIREDFIELD"))
                    End If
                    row("SS_DOCUMENT_ID") = If(blnNumeric, lngDocId, 0L)
                    row("PROFCNT") = If(blnNumeric, CInt(Math.Min(lngDocId, Integer.MaxValue)), 0)
                    dtProps.Rows.Add(row)
                Next
            End If

            Dim file As DataRow = dtFile.NewRow
            file("DOCID") = strDocId
            file("FILEPATH") = strDocId
            file("NAME") = If(strName, "")
            file("FILENAMEPATH") = If(String.IsNullOrEmpty(strFileNamePath), If(strName, ""), strFileNamePath)
            file("FOLDERPATH") = If(strFolderPath, "")
            file("FOLDERNAMEPATH") = FolderNames(If(strFolderPath, ""))
            file("SECTION") = If(objSection Is Nothing OrElse IsDBNull(objSection), "", objSection.ToString)
            file("DESC") = If(strDesc, "")
            file("DOCNOTES") = If(strNotes, "")
            file("OCR") = CInt(ocr)
            file("FLAGID") = intFlag
            file("WFID") = If(objWFID Is Nothing OrElse IsDBNull(objWFID), "", objWFID.ToString)
            file("PROFILEID") = strProfile
            Dim strDyn As String = If(strProfile = "", "", SetMapped_DynamicLocation(strDocId, "", Nothing))
            file("DYNPATH") = strDyn
            ' Auto-filing files by the profile's location also with the value empty (into the base location itself).
            file("BLNDYNPATH") = (strDyn <> "" OrElse DynamicFillingMode = FillingMode.AutoFillMode).ToString
            ' Filed by the profile's location (no folder given): the dynamic path is under its base location.
            If CBool(file("BLNDYNPATH")) AndAlso file("FOLDERPATH").ToString = "" Then
                Dim baseLoc() As DataRow = MappingOf(strProfile).Select("MAPPEDTO='BASLOC'")
                If baseLoc.Length > 0 Then
                    file("FOLDERPATH") = baseLoc(0)("FORMAT").ToString
                    file("FOLDERNAMEPATH") = FolderNames(file("FOLDERPATH").ToString)
                End If
            End If
            file("FILEFOLDER") = strFileFolder
            file("TAG") = If(strTag, "")
            file("HASRIGHTS") = blnHadRights
            file("ATTACH_ID") = If(blnNumeric, CInt(Math.Min(lngDocId, Integer.MaxValue)), 0)
            file("ATTACH_NMBR") = If(strFolderPath, "")
            file("PROFCNT") = file("ATTACH_ID")
            file("PROFILECODE") = file("ATTACH_ID")
            file("SFILEPATH") = strDocId
            dtFile.Rows.Add(file)
            dsFl_Prof.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The names path of a folder (GetPath's second part), "" when it has none.</summary>
    Private Function FolderNames(ByVal strFolderPath As String) As String
        Dim strId As String = Path.GetFileName(strFolderPath.TrimEnd("\"c))
        If Not strId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then Return ""
        Dim parts() As String = GetPath(strId, "N").Split(">"c)
        If parts.Length < 2 OrElse parts(1) = "FALSE" Then Return ""
        Return parts(1)
    End Function

    ''' <summary>
    ''' The same for every row (documents and folders of an import, by PATH): with the profile's
    ''' name (FLNAME) or folder (DYNLOC) mappings the rows' NAME and DIR are set from the values and
    ''' blnUpdateSourceTable tells the host; with blnCheckRights each target folder is checked.
    ''' </summary>
    Public Sub setFiledetailsprofiledata_forimportonly(ByVal rows() As DataRow, ByVal strName As String, ByVal strFolderPath As String, ByVal objSection As Object,
                                                       ByVal strDesc As String, ByVal strFileNamePath As String, ByVal ocr As OCRProf, ByVal strNotes As String,
                                                       ByVal intFlag As Integer, ByVal objWFID As Object, ByVal strTag As String, ByVal strFocusedPath As String,
                                                       ByVal blnCheckRights As Boolean, ByRef blnUpdateSourceTable As Boolean)
        Try
            blnUpdateSourceTable = False
            If rows Is Nothing Then Exit Sub
            Dim blnNameMap As Boolean = dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0
            Dim blnDirMap As Boolean = dtProfPropMap.Select("MAPPEDTO='DYNLOC'").Length > 0
            For Each row As DataRow In rows
                Dim strPath As String = row("PATH").ToString
                Dim blnFolder As Boolean = row.Table.Columns.Contains("FILEFOLDER") AndAlso row("FILEFOLDER").ToString.ToUpperInvariant.StartsWith("D")
                setFiledetailsprofiledata(strPath, If(row.Table.Columns.Contains("NAME"), row("NAME").ToString, strName), strFolderPath, objSection,
                                          strDesc, strFileNamePath, ocr, strNotes, intFlag, objWFID, strTag, False, blnFolder, True, Nothing)
                If blnNameMap AndAlso Not blnFolder AndAlso row.Table.Columns.Contains("NAME") Then
                    Dim strNew As String = SetMappedFileName(strPath, Path.GetExtension(strPath), "", Nothing)
                    If strNew <> "" AndAlso strNew <> row("NAME").ToString Then
                        row("NAME") = strNew
                        blnUpdateSourceTable = True
                    End If
                End If
                If blnDirMap AndAlso row.Table.Columns.Contains("DIR") Then
                    Dim strDir As String = SetMapped_DynamicLocation(strPath, "", Nothing)
                    If strDir <> row("DIR").ToString Then
                        row("DIR") = strDir
                        blnUpdateSourceTable = True
                    End If
                End If
            Next
            If blnCheckRights Then CheckRights_All()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows what is kept for a document: its details go to FileName, FolderPath, Sectionid, Desc,
    ''' Notes, OCR, FlagID, WFID (for the host's boxes), its profile and values to the grid. A
    ''' document with nothing kept leaves everything as it is.
    ''' </summary>
    Public Sub getFileDetailsprofiledata(ByVal strDocId As String)
        Try
            If strDocId Is Nothing Then Exit Sub
            Dim rows() As DataRow = DetailRows(strDocId)
            If rows.Length = 0 Then Exit Sub
            Dim file As DataRow = rows(0)
            FileName = file("NAME").ToString
            FilenamePath = file("FILENAMEPATH").ToString
            FolderPath = file("FOLDERPATH").ToString
            FolderNamePath = file("FOLDERNAMEPATH").ToString
            Sectionid = If(file("SECTION").ToString = "", Nothing, CObj(file("SECTION").ToString))
            Desc = file("DESC").ToString
            Notes = file("DOCNOTES").ToString
            OCR = If(IsDBNull(file("OCR")), 0, CInt(file("OCR")))
            FlagID = If(IsDBNull(file("FLAGID")), CObj(-1), CObj(CInt(file("FLAGID"))))
            WFID = file("WFID").ToString
            Dim strProfile As String = file("PROFILEID").ToString
            If strProfile <> ProfileId Then SelectProfile(strProfile)
            If strProfile <> "" Then getGridPropVal(strDocId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Puts the values kept for a document into the grid.</summary>
    Public Sub getGridPropVal(ByVal strDocId As String)
        Try
            Dim dtValues As New DataTable
            dtValues.Columns.Add("PROPERTYID", GetType(String))
            dtValues.Columns.Add("PROPERTYVALUE", GetType(String))
            For Each v As DataRow In ValueRows(strDocId)
                dtValues.Rows.Add(v("PROPERTYID"), v("PROPERTYVALUE"))
            Next
            blnLoading = True
            Try
                ApplyValues(dtValues)
            Finally
                blnLoading = False
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Forgets what was kept for a document.</summary>
    Public Sub RemoveFileDetailsProfileData(ByVal strDocId As String)
        Try
            For Each dr As DataRow In DetailRows(strDocId)
                dr.Table.Rows.Remove(dr)
            Next
            For Each dr As DataRow In ValueRows(strDocId)
                dr.Table.Rows.Remove(dr)
            Next
            If dsFl_Prof IsNot Nothing Then dsFl_Prof.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The values of a document as the filing procedures take them: ids each followed by "," and
    ''' values each followed by "♠", and the profile. strDocId "" gives the grid's values. With
    ''' blnMultiple, a property holding several values gives only its iCount-th (1-based).
    ''' </summary>
    Public Sub GetFilePropIdPropval(ByVal strDocId As String, ByRef strPropIds As String, ByRef strPropVals As String, ByRef strProfileId As String,
                                    Optional ByVal blnMultiple As Boolean = False, Optional ByVal iCount As Integer = 1)
        Try
            strPropIds = ""
            strPropVals = ""
            Dim values As DataTable = DocValues(strDocId, strProfileId)
            Dim seen As New Dictionary(Of String, Integer)
            Dim counts As New Dictionary(Of String, Integer)
            For Each v As DataRow In values.Rows
                Dim strId As String = v("PROPERTYID").ToString
                counts(strId) = If(counts.ContainsKey(strId), counts(strId) + 1, 1)
            Next
            For Each v As DataRow In values.Rows
                Dim strId As String = v("PROPERTYID").ToString
                seen(strId) = If(seen.ContainsKey(strId), seen(strId) + 1, 1)
                If blnMultiple AndAlso counts(strId) > 1 AndAlso seen(strId) <> Math.Min(iCount, counts(strId)) Then Continue For
                strPropIds &= strId & ","
                strPropVals &= v("PROPERTYVALUE").ToString & ChrW(9824)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The values kept for a document (the grid's when strDocId is "" or nothing is kept), and its profile.</summary>
    Private Function DocValues(ByVal strDocId As String, ByRef strProfileId As String) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("PROPERTYID", GetType(String))
        dt.Columns.Add("PROPERTYVALUE", GetType(String))
        dt.Columns.Add("DATATYPE", GetType(String))
        Dim rows() As DataRow = If(String.IsNullOrEmpty(strDocId), New DataRow() {}, ValueRows(strDocId))
        Dim details() As DataRow = If(String.IsNullOrEmpty(strDocId), New DataRow() {}, DetailRows(strDocId))
        If details.Length > 0 Then
            strProfileId = details(0)("PROFILEID").ToString
            For Each v As DataRow In rows
                dt.Rows.Add(v("PROPERTYID"), v("PROPERTYVALUE"), v("DATATYPE"))
            Next
        Else
            strProfileId = ProfileId
            If dtProp IsNot Nothing AndAlso dtProp.Columns.Contains("PROPERTYID") Then
                For Each dr As DataRow In dtProp.Rows
                    If dr.RowState = DataRowState.Deleted Then Continue For
                    dt.Rows.Add(dr("PROPERTYID"), StoredValue(dr), dr("DATATYPE"))
                Next
            End If
        End If
        Return dt
    End Function

    ''' <summary>
    ''' Whether a document holds several values for a property its file name (FLNAME) or folder
    ''' (DYNLOC) mapping uses, so that one copy is filed per value; intCount gets how many.
    ''' </summary>
    Public Function isMultipleProperties(ByVal strDocId As String, ByRef intCount As Integer) As Boolean
        Try
            intCount = 1
            Dim strProfile As String = ""
            Dim values As DataTable = DocValues(strDocId, strProfile)
            Dim map As DataTable = MappingOf(strProfile)
            Dim blnMultiple As Boolean = False
            For Each m As DataRow In map.Select("MAPPEDTO='DYNLOC' OR MAPPEDTO='FLNAME'")
                Dim strFormat As String = m("FORMAT").ToString
                For Each strId As String In values.AsEnumerable.Select(Function(r) r("PROPERTYID").ToString).Distinct
                    If Not strFormat.Contains(strId) Then Continue For
                    Dim n As Integer = values.Select("PROPERTYID=" & Quote(strId)).Length
                    If n > 1 Then
                        blnMultiple = True
                        intCount = Math.Max(intCount, n)
                    End If
                Next
            Next
            Return blnMultiple
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>The values of a document with each multi-valued property narrowed to its iCount-th value.</summary>
    Private Function ValueSet(ByVal strDocId As String, ByVal iCount As Integer) As DataTable
        Dim strProfile As String = ""
        Dim values As DataTable = DocValues(strDocId, strProfile)
        Dim result As DataTable = values.Clone
        For Each strId As String In values.AsEnumerable.Select(Function(r) r("PROPERTYID").ToString).Distinct.ToList
            Dim rows() As DataRow = values.Select("PROPERTYID=" & Quote(strId))
            result.ImportRow(rows(Math.Max(0, Math.Min(iCount, rows.Length) - 1)))
        Next
        Return result
    End Function

    Public Function GetMappedFileName_multi(ByVal strDocId As String, ByVal iCount As Integer, ByVal strName As String) As String
        Dim strResult As String = SetMappedFileName(strDocId, Path.GetExtension(strName), strName, ValueSet(strDocId, iCount))
        Return If(strResult = "", strName, strResult)
    End Function

    Public Function GetMappedFileDesc_multi(ByVal strDocId As String, ByVal iCount As Integer, ByVal strName As String, ByVal objDesc As Object) As String
        Dim strResult As String = SetMappedFileDesc(strDocId, strName, ValueSet(strDocId, iCount))
        Return If(strResult = "", If(objDesc Is Nothing OrElse IsDBNull(objDesc), "", objDesc.ToString), strResult)
    End Function

    Public Function GetMappedDocNotes_multi(ByVal strDocId As String, ByVal iCount As Integer, ByVal strName As String, ByVal objNotes As Object) As String
        Dim strResult As String = SetMappedDocNotes(strDocId, strName, ValueSet(strDocId, iCount))
        Return If(strResult = "", If(objNotes Is Nothing OrElse IsDBNull(objNotes), "", objNotes.ToString), strResult)
    End Function

    Public Function GetMappedDynamicLocation_multi(ByVal strDocId As String, ByVal iCount As Integer, ByVal strName As String) As String
        Return SetMapped_DynamicLocation(strDocId, strName, ValueSet(strDocId, iCount))
    End Function

    ''' <summary>
    ''' Takes the index values an AI capture found for the files (results by file: a table of
    ''' PROPERTYID or PROPERTYNAME with PROPERTYVALUE) into what is kept for each file, and into the
    ''' grid for the file the grid shows.
    ''' </summary>
    Public Sub setAICaptureData(ByVal filelist As IEnumerable, ByVal results As Dictionary(Of String, DataSet))
        Try
            If results Is Nothing Then Exit Sub
            If dsFl_Prof Is Nothing Then createDSFl_prof()
            Dim names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each dr As DataRow In dtProp.Rows
                If dr.RowState <> DataRowState.Deleted Then names(dr("PROPERTYNAME").ToString) = dr("PROPERTYID").ToString
            Next
            Dim dtLast As DataTable = Nothing
            For Each item As Object In filelist
                Dim strFile As String = item.ToString
                Dim key As String = results.Keys.FirstOrDefault(Function(k) k.Equals(strFile, StringComparison.OrdinalIgnoreCase) OrElse k.EndsWith("\" & strFile, StringComparison.OrdinalIgnoreCase))
                If key Is Nothing OrElse results(key) Is Nothing OrElse results(key).Tables.Count = 0 Then Continue For
                Dim found As DataTable = results(key).Tables(0)
                If Not found.Columns.Contains("PROPERTYVALUE") Then Continue For
                Dim values As DataTable = GridValues()
                For Each f As DataRow In found.Rows
                    Dim strId As String = ""
                    If found.Columns.Contains("PROPERTYID") Then
                        strId = f("PROPERTYID").ToString
                    ElseIf found.Columns.Contains("PROPERTYNAME") AndAlso names.ContainsKey(f("PROPERTYNAME").ToString) Then
                        strId = names(f("PROPERTYNAME").ToString)
                    End If
                    If strId = "" Then Continue For
                    For Each v As DataRow In values.Select("PROPERTYID=" & Quote(strId))
                        v("PROPERTYVALUE") = f("PROPERTYVALUE").ToString
                    Next
                Next
                Dim details() As DataRow = DetailRows(strFile)
                If details.Length > 0 Then
                    Dim d As DataRow = details(0)
                    setFiledetailsprofiledata(strFile, d("NAME").ToString, d("FOLDERPATH").ToString, d("SECTION"), d("DESC").ToString, d("FILENAMEPATH").ToString,
                                              CType(If(IsDBNull(d("OCR")), 0, CInt(d("OCR"))), OCRProf), d("DOCNOTES").ToString, If(IsDBNull(d("FLAGID")), -1, CInt(d("FLAGID"))),
                                              d("WFID"), d("TAG").ToString, True, d("FILEFOLDER").ToString = "DF", True, values)
                Else
                    setFiledetailsprofiledata(strFile, Path.GetFileName(strFile), "", Nothing, "", "", OCRProf.None, "", -1, Nothing, "", True, False, True, values)
                End If
                dtLast = values
            Next
            If dtLast IsNot Nothing Then
                blnLoading = True
                Try
                    ApplyValues(dtLast)
                Finally
                    blnLoading = False
                End Try
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers values the user filed with (PROPERTYID, PROPERTYVALUE, PROFILEID rows) as the
    ''' user's recent values (RECENTPROPVALUES, the last ten of each property), offered again when a
    ''' text value is edited.
    ''' </summary>
    Public Sub SaveToRecentList(ByVal dtRecent As DataTable)
        Try
            If dtRecent Is Nothing Then Exit Sub
            Dim strUser As String = CurrentUser()
            For Each dr As DataRow In dtRecent.Rows
                Dim strValue As String = dr("PROPERTYVALUE").ToString.Trim
                If strValue = "" Then Continue For
                Dim strProp As String = dr("PROPERTYID").ToString.Trim
                DB.Execute("DELETE FROM RECENTPROPVALUES WHERE USERID=@UID AND PROPERTYID=@PID AND PROPERTYVALUE=@VAL", "@UID", strUser, "@PID", strProp, "@VAL", strValue)
                DB.Execute("INSERT INTO RECENTPROPVALUES (USERID, PROFILEID, PROPERTYID, PROPERTYVALUE, USEDDATE) VALUES (@UID, @PROFID, @PID, @VAL, CURRENT_TIMESTAMP)",
                           "@UID", strUser, "@PROFID", dr("PROFILEID").ToString, "@PID", strProp, "@VAL", strValue)
                Dim dtAll As DataTable = DB.Table("SELECT PROPERTYVALUE FROM RECENTPROPVALUES WHERE USERID=@UID AND PROPERTYID=@PID ORDER BY USEDDATE DESC", "@UID", strUser, "@PID", strProp)
                For i As Integer = 10 To dtAll.Rows.Count - 1
                    DB.Execute("DELETE FROM RECENTPROPVALUES WHERE USERID=@UID AND PROPERTYID=@PID AND PROPERTYVALUE=@VAL", "@UID", strUser, "@PID", strProp, "@VAL", dtAll.Rows(i)("PROPERTYVALUE"))
                Next
            Next
            dslkp.Tables.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

End Class
