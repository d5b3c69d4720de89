Imports System.IO

Partial Public Class ProfileProperty

#Region " Mappings: names, descriptions, notes and folders made from the values "

    ' Tokens of the text a dynamic text property is made from.
    Private Const TOKEN_USERNAME As String = "<<USERNAME>>"
    Private Const TOKEN_EMAIL As String = "<<EMAILID>>"

    ' Date and time tokens of mapping formats and dynamic text, with what replaces them, in the
    ' order they are tried (a longer token before one it contains).
    Private Shared ReadOnly DateTokens()() As String = {
        New String() {"<<DDMMYYYY>>", "ddMMyyyy"}, New String() {"<<MMDDYYYY>>", "MMddyyyy"}, New String() {"<<YYYYMMDD>>", "yyyyMMdd"},
        New String() {"<<DDD>>", "ddd"}, New String() {"<<DD>>", "dd"}, New String() {"<<MMM>>", "MMM"}, New String() {"<<MM>>", "MM"},
        New String() {"<<YYYY>>", "yyyy"}, New String() {"<<YY>>", "yy"}, New String() {"<<HHmmss>>", "HHmmss"},
        New String() {"<<hhmmsstt>>", "hhmmsstt"}, New String() {"<<tt>>", "tt"}, New String() {"<<hh>>", "hh"}, New String() {"<<mm>>", "mm"},
        New String() {"<<ss>>", "ss"}, New String() {"<<HH>>", "HH"}}

    ''' <summary>The mappings of a profile: the loaded ones for the chosen profile, else read.</summary>
    Private Function MappingOf(ByVal strProfileId As String) As DataTable
        If strProfileId = "" OrElse strProfileId = ProfileId Then Return dtProfPropMap
        Return DB.Table("SELECT PROFILEID, MAPPEDTO, FORMAT, MAPID, LOCKED, FORMATNAME FROM PROFILEPROPMAPPING WHERE PROFILEID=@PROFILEID", "@PROFILEID", strProfileId)
    End Function

    ''' <summary>The format of one mapping of a document's profile, "" when the profile has none.</summary>
    Private Function MappedFormat(ByVal strDocId As String, ByVal strMappedTo As String, ByRef values As DataTable, ByVal dtprop_param As DataTable) As String
        Dim strProfile As String = ""
        Dim dtValues As DataTable = DocValues(strDocId, strProfile)
        values = If(dtprop_param, dtValues)
        Dim rows() As DataRow = MappingOf(strProfile).Select("MAPPEDTO='" & strMappedTo & "'")
        If rows.Length = 0 Then Return ""
        Return rows(0)("FORMAT").ToString
    End Function

    ''' <summary>
    ''' Fills a mapping format: each property id is replaced by its value (a user or group by its
    ''' name; a date by the part "id: DD", "id: MMM", "id: MM", "id: YYYY" asks for, or the date),
    ''' then &lt;&lt;FILENAME&gt;&gt; and the date tokens. With blnFolder each value is made fit for
    ''' a folder name.
    ''' </summary>
    Private Function ApplyFormat(ByVal str As String, ByVal values As DataTable, ByVal strflnm As String, ByVal blnFolder As Boolean) As String
        Dim done As New HashSet(Of String)
        For Each row As DataRow In values.Rows
            Dim strId As String = row("PROPERTYID").ToString
            If strId = "" OrElse Not done.Add(strId) Then Continue For
            Dim strType As String = If(values.Columns.Contains("DATATYPE"), row("DATATYPE").ToString, TypeOfProperty(strId))
            Dim strValue As String = row("PROPERTYVALUE").ToString.Trim
            If strType.ToUpperInvariant = "USERGROUP" Then
                Dim strName As String = UserOrGroupName(If(strValue = "0", CurrentUser(), strValue))
                If strName <> "" Then str = str.Replace(strId, Fit(strName, blnFolder))
            ElseIf Not strType.Equals("Date", StringComparison.OrdinalIgnoreCase) Then
                str = str.Replace(strId, Fit(strValue, blnFolder))
            Else
                Dim strDate As String = strValue.Split(" "c)(0)
                Dim blnDate As Boolean = strDate <> "" AndAlso IsDate(strDate)
                For Each part() As String In {New String() {": DD", "dd"}, New String() {": MMM", "MMM"}, New String() {": MM", "MM"}, New String() {": YYYY", "yyyy"}}
                    If str.Contains(strId & part(0)) Then
                        str = str.Replace(strId & part(0), If(blnDate, CDate(strDate).ToString(part(1)), Fit(strDate, blnFolder)))
                    End If
                Next
                str = str.Replace(strId & ": Date", Fit(strDate, blnFolder))
                str = str.Replace(strId, Fit(strDate, blnFolder))
            End If
        Next
        str = str.Replace("<<FILENAME>>", Path.GetFileNameWithoutExtension(If(strflnm, "")))
        For Each token() As String In DateTokens
            str = str.Replace(token(0), Now.ToString(token(1)))
        Next
        Return str
    End Function

    Private Function TypeOfProperty(ByVal strId As String) As String
        If dtProp IsNot Nothing AndAlso dtProp.Columns.Contains("PROPERTYID") Then
            Dim rows() As DataRow = dtProp.Select("PROPERTYID='" & strId.Replace("'", "''") & "'")
            If rows.Length > 0 Then Return rows(0)("DATATYPE").ToString
        End If
        Dim value As Object = DB.Value("SELECT DATATYPE FROM PROPERTIES WHERE PROPERTYID=@ID", "@ID", strId)
        Return If(value Is Nothing, "", value.ToString)
    End Function

    Private Function UserOrGroupName(ByVal strId As String) As String
        Dim value As Object = Nothing
        If strId.StartsWith("UR", StringComparison.OrdinalIgnoreCase) Then
            value = DB.Value("SELECT FULLNAME FROM USERMASTER WHERE USERID=@ID", "@ID", strId)
        ElseIf strId.StartsWith("GR", StringComparison.OrdinalIgnoreCase) Then
            value = DB.Value("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID=@ID", "@ID", strId)
        End If
        Return If(value Is Nothing, "", value.ToString)
    End Function

    ''' <summary>A value fit for a folder name (no characters a path or file name cannot hold).</summary>
    Private Shared Function Fit(ByVal strValue As String, ByVal blnFolder As Boolean) As String
        If Not blnFolder OrElse strValue = "" Then Return strValue
        For Each ch As Char In Path.GetInvalidFileNameChars().Concat(Path.GetInvalidPathChars())
            strValue = strValue.Replace(ch, "")
        Next
        Return strValue.Trim
    End Function

    ''' <summary>
    ''' The file name the profile's FLNAME mapping gives a document (with EXT appended); without a
    ''' mapping, the document's own name. stfilename names the document when docid does not.
    ''' </summary>
    Public Function SetMappedFileName(ByVal docid As String, ByVal EXT As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Try
            If docid Is Nothing Then docid = ""
            If EXT Is Nothing Then EXT = ""
            Dim stfile As String = If(String.IsNullOrEmpty(stfilename), docid, stfilename)
            Dim values As DataTable = Nothing
            Dim strFLNAME As String = MappedFormat(docid, "FLNAME", values, dtprop_param)
            If strFLNAME <> "" Then strFLNAME = ApplyFormat(strFLNAME, values, stfile, False)
            For Each invl As Char In Path.GetInvalidFileNameChars()
                strFLNAME = strFLNAME.Replace(invl, "")
            Next
            If strFLNAME = "" Then
                If EXT <> "" AndAlso stfile.EndsWith(EXT, StringComparison.OrdinalIgnoreCase) Then
                    strFLNAME = Path.GetFileName(stfile.Remove(stfile.Length - EXT.Length, EXT.Length))
                Else
                    strFLNAME = Path.GetFileName(stfile)
                End If
                For Each invl As Char In Path.GetInvalidFileNameChars()
                    strFLNAME = strFLNAME.Replace(invl, "")
                Next
            End If
            If strFLNAME = "" Then Return ""
            Return strFLNAME & EXT
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>The description the profile's FLDESC mapping gives a document, "" without one.</summary>
    Public Function SetMappedFileDesc(ByVal docid As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Return Mapped(docid, "FLDESC", stfilename, dtprop_param, False)
    End Function

    ''' <summary>The notes the profile's FLNOTE mapping gives a document, "" without one.</summary>
    Public Function SetMappedDocNotes(ByVal docid As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Return Mapped(docid, "FLNOTE", stfilename, dtprop_param, False)
    End Function

    ''' <summary>The folder path under the base location the profile's DYNLOC mapping gives a document, "" without one.</summary>
    Public Function SetMapped_DynamicLocation(ByVal docid As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Return Mapped(docid, "DYNLOC", stfilename, dtprop_param, True)
    End Function

    Private Function Mapped(ByVal docid As String, ByVal strMappedTo As String, ByVal stfilename As String, ByVal dtprop_param As DataTable, ByVal blnFolder As Boolean) As String
        Try
            If docid Is Nothing Then docid = ""
            Dim stfile As String = If(String.IsNullOrEmpty(stfilename), docid, stfilename)
            Dim values As DataTable = Nothing
            Dim strFormat As String = MappedFormat(docid, strMappedTo, values, dtprop_param)
            If strFormat = "" Then Return ""
            Return ApplyFormat(strFormat, values, stfile, blnFolder)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The base location (BASLOC) the profile files documents under, as "ids,names" of its path
    ''' (GetPath with "," for ">"); the stored format and name when the folder cannot be found;
    ''' "" without a base location.
    ''' </summary>
    Public Function SetMapped_BaseLocation(ByVal docid As String) As String
        Try
            Dim values As DataTable = Nothing
            Dim strProfile As String = ""
            DocValues(If(docid, ""), strProfile)
            Dim rows() As DataRow = MappingOf(strProfile).Select("MAPPEDTO='BASLOC'")
            If rows.Length = 0 Then Return ""
            Dim strFormat As String = rows(0)("FORMAT").ToString
            Dim strPath As String = GetPath(Path.GetFileName(strFormat.TrimEnd("\"c)), "N")
            If strPath.Contains("FALSE") Then Return strFormat & "," & rows(0)("FORMATNAME").ToString
            Return strPath.Replace(">", ",")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try
    End Function

#End Region

#Region " Dynamic values "

    ''' <summary>
    ''' The value a dynamic property (PROPERTYFLAG 3) starts with. Text: its tag with the user
    ''' name, e-mail and date tokens filled in. Numeric: the tag "x♠op♠step♠last" gives last - step
    ''' (op 0) or last + step (op 1). Date: "dir♠days" gives today minus (dir 0) or plus (dir 1)
    ''' the days. Anything else gives Nothing.
    ''' </summary>
    Public Function EVALUATE_DYNAMIC_INDEX(ByVal STRDYNAMIC_TAG As String, ByVal STRDATATYPE As String) As String
        Try
            If STRDYNAMIC_TAG Is Nothing Then STRDYNAMIC_TAG = ""
            Select Case If(STRDATATYPE, "").Trim.ToUpperInvariant
                Case "TEXT"
                    Dim strdyn As String = STRDYNAMIC_TAG
                    strdyn = strdyn.Replace(TOKEN_USERNAME, If(String.IsNullOrEmpty(strusername), UserName(), strusername))
                    strdyn = strdyn.Replace(TOKEN_EMAIL, If(String.IsNullOrEmpty(struseremail), UserEmail(), struseremail))
                    For Each token() As String In DateTokens
                        strdyn = strdyn.Replace(token(0), Now.ToString(token(1)))
                    Next
                    Return strdyn
                Case "NUMERIC"
                    Dim arrval() As String = STRDYNAMIC_TAG.Split(ChrW(9824))
                    If arrval.Length = 4 Then
                        Dim minval As Double = CDbl(arrval(2))
                        Dim maxval As Double = CDbl(arrval(3))
                        If arrval(1) = "0" Then Return CStr(maxval - minval)
                        If arrval(1) = "1" Then Return CStr(maxval + minval)
                    End If
                Case "DATE"
                    Dim arrval() As String = STRDYNAMIC_TAG.Split(ChrW(9824))
                    If arrval.Length = 2 Then
                        Dim days As Double = CDbl(arrval(1))
                        If arrval(0) = "0" Then Return String_to_Date(Now.Date.AddDays(-days))
                        If arrval(0) = "1" Then Return String_to_Date(Now.Date.AddDays(days))
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try
        Return Nothing
    End Function

    Private Function UserName() As String
        Dim value As Object = DB.Value("SELECT USERNAME FROM USERMASTER WHERE USERID=@ID", "@ID", CurrentUser())
        Return If(value Is Nothing, "", value.ToString)
    End Function

    Private Function UserEmail() As String
        Dim value As Object = DB.Value("SELECT EMAIL FROM USERMASTER WHERE USERID=@ID", "@ID", CurrentUser())
        Return If(value Is Nothing, "", value.ToString)
    End Function

    ''' <summary>
    ''' Records that a numbering property (numeric dynamic tag "x♠op♠step♠last") gave a value: the
    ''' tag's last number becomes that value, in PROPERTIES too, so the next document gets the next
    ''' number. Returns the new tag (the old one when it is not such a tag).
    ''' </summary>
    Public Function UpdateNumericIndex(ByVal strPropertyId As Object, ByVal objValue As Object, ByVal strTags As String) As String
        Try
            Dim arrval() As String = If(strTags, "").Split(ChrW(9824))
            If arrval.Length <> 4 OrElse objValue Is Nothing OrElse IsDBNull(objValue) OrElse Not IsNumeric(objValue) Then Return strTags
            arrval(3) = CDbl(objValue).ToString(Globalization.CultureInfo.InvariantCulture)
            Dim strNew As String = String.Join(ChrW(9824), arrval)
            DB.Execute("UPDATE PROPERTIES SET DYNAMIC_TAGS=@TAGS WHERE PROPERTYID=@ID", "@TAGS", strNew, "@ID", strPropertyId.ToString)
            Return strNew
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return strTags
        End Try
    End Function

    ''' <summary>
    ''' The ids (ArrayList) of the chosen live profile's master properties (PROFILEPROPERTIES
    ''' LIVEMASTER): of a live profile's properties only these are filed with values.
    ''' </summary>
    Public Function GetLiveMasterPropIDs() As Object
        Dim ids As New ArrayList
        Try
            If ProfileId = "" Then Return ids
            For Each dr As DataRow In DB.Table("SELECT PROPERTYID FROM PROFILEPROPERTIES WHERE PROFILEID=@ID AND LIVEMASTER=1", "@ID", ProfileId).Rows
                ids.Add(dr("PROPERTYID").ToString.Trim)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
        Return ids
    End Function

#End Region

End Class
