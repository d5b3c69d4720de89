Imports System.Text

''' <summary>
''' A search for documents by words in their name (SFNAME), description (SDESC), notes (SNOTE),
''' version note (SVERSION) and content (SCONT: the indexing service's full-text index; a profile
''' search gives its own content text in PS_TEXTINFILE), each "Y" or "N", by owner, check-out, date, size, folder
''' (SPATH) and index conditions (SPROFILE). SEARCHTEXT holds the words; CONDFLG 1 wants all of
''' them, 0 any of them, 2 the text as one phrase (quotes around it are dropped). The result has a
''' FILE table (FFID, FNAME, FDESC, OWNERID, SEID, VERSIONS, MDDATE, CRDATE, ACDATE, CKOUT, ...,
''' the flag's FLAGIMAGE and FLGNAME, IDNAMEPATH "idpath>namepath" as GETPATH gives it), a
''' SECURITY table of the security IDs met (SECURITYID) and, for the
''' properties searched or in COI_PROPIDs, a PROPVALUE table (FFID, PROPERTYID, PROPERTYVALUE),
''' with their PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) outside a COI search.
''' </summary>
Public Class Search
    ''' <summary>Where a search is started from.</summary>
    Public Enum eCalledFrom
        COI = 1
    End Enum

    Public Property SFNAME As String = "N"
    Public Property SDESC As String = "N"
    Public Property SCONT As String = "N"
    Public Property SVERSION As String = "N"
    Public Property SNOTE As String = "N"
    Public Property CONDFLG As Integer
    Public Property COI_Near As Integer = -1
    Public Property PS_TEXTINFILE As String = ""
    Public Property SPATH As String = ""
    Public Property FILECREATED As String = ""
    Public Property CHECKEDBY As String = ""
    Public Property FROM_DT As String = ""
    Public Property THROUGH_DT As String = ""
    Public Property FILEMODE As String = ""
    Public Property DAYS As Integer = -1
    Public Property SIZEMODE As String = ""
    Public Property FSIZE As String = ""
    Public Property OWNERID As String = ""
    Public Property SFOLDERFILE As Integer
    Public Property NamePathRequired As Boolean
    Public Property Archived As Boolean
    Public Property UserID As String = ""
    Public Property ShowRetentionRecords As Boolean
    Public Property SPROFILE As String = ""
    Public Property VERSION As Integer
    Public Property FLAGNAME As String = ""
    Public Property SEARCHTEXT As String = ""
    Public Property TYPEOFSEARCH As String = ""
    Public Property PS_CRDTCRITERIA As String = ""
    Public Property PS_CRDTVALUE As String = ""
    Public Property PS_MDDTCRITERIA As String = ""
    Public Property PS_MDDTVALUE As String = ""
    Public Property PS_DOCID As String = ""
    Public Property SRCH_IN_CURNT_FOLDER As Boolean
    Public Property CalledFrom As eCalledFrom
    Public Property COI As Boolean
    Public Property COI_PROPIDs As String = ""

    Private blnCancelled As Boolean

    ''' <summary>Stops a running search; it returns what it has found so far.</summary>
    Public Sub Cancel_clicked()
        blnCancelled = True
    End Sub

    ''' <summary>
    ''' The index conditions of a profile search (SPROFILE "1"): rows with CONDITION (AND/OR with
    ''' the row before), PROFILENAME (profile ID), PROPERTYNAME (property ID), CRITERIA (IS,
    ''' CONTAINS, =, &lt;, &gt;; for dates also IN, WITHIN, BETWEEN), PROPERTYVALUE and DATATYPE.
    ''' The ID "-99" or the value ProfileAny matches anything, the value ProfileEmpty a property
    ''' without value.
    ''' </summary>
    Public Property ProfileConditions As DataTable
    ''' <summary>How the index conditions join the other criteria: "And" or "Or".</summary>
    Public Property ProfileWithAbove As String = "And"
    Public Property ProfileAny As String = "Any"
    Public Property ProfileEmpty As String = "Empty"
    ''' <summary>The free-text words are also looked for in the documents' index values.</summary>
    Public Property ProfileText As Boolean

    Private Const AnyID As String = "-99"

    ''' <summary>Runs the search and returns its result tables.</summary>
    Public Function SetSearchQueryFromDB() As DataSet
        blnCancelled = False
        Dim ds As New DataSet
        Dim fields As New List(Of String)
        If SFNAME = "Y" Then fields.Add("C.FILENAME")
        If SDESC = "Y" Then fields.Add("C.FILEDESC")
        If SNOTE = "Y" Then fields.Add("C.NOTES")
        If SVERSION = "Y" Then fields.Add("C.VERSIONNOTE")
        Dim words As List(Of String)
        Dim text As String = If(SEARCHTEXT, "").Trim()
        If CONDFLG = 2 Then
            words = New List(Of String) From {text.Trim(""""c)}
        Else
            words = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End If
        words.RemoveAll(Function(w) w = "")

        Dim sql As New StringBuilder("SELECT C.FILEID AS FFID, C.FILENAME AS FNAME, C.FILEDESC AS FDESC, C.OWNERID, C.SECURITYID AS SEID, C.VERSIONS, C.FILEMODIFIEDDATE AS MDDATE, " &
            "C.FILECREATEDDATE AS CRDATE, C.FILEACCESSEDDATE AS ACDATE, C.CHECKOUTBY AS CKOUT, K.USERNAME AS CKNAME, O.USERNAME AS ONAME, C.NOTES, C.VERSIONNOTE, C.PROFID, " &
            "C.SECTIONID, S.SECTIONNAME, C.DOCUMENTTYPE, C.WFINSTANCEID, C.FILESIZE AS FSIZE, C.LINKTO, C.OCR_FLAG, C.PAGECOUNT AS PAGECOUNTS, C.FLAGID, C.FOLDERID, " &
            "M.FLAGIMAGEID AS FLAGIMAGE, M.FLGNAME, (SELECT PATH FROM GETPATH(C.FILEID, 'N')) AS IDNAMEPATH " &
            "FROM CONTAINER C LEFT JOIN FLAGMASTER M ON M.FLAGID=C.FLAGID LEFT JOIN USERMASTER O ON O.USERID=C.OWNERID " &
            "LEFT JOIN USERMASTER K ON K.USERID=C.CHECKOUTBY LEFT JOIN SECTION S ON S.SECTIONID=C.SECTIONID WHERE COALESCE(C.FILEDELETEFLAG,'N')<>'Y'")
        Dim args As New List(Of Object)
        ' The other criteria: the words, owner, check-out, dates and size.
        Dim other As New List(Of String)
        ' A profile search (TYPEOFSEARCH 2) looks inside the files for its own text (PS_TEXTINFILE).
        Dim blnContent As Boolean = SCONT = "Y" AndAlso TYPEOFSEARCH <> "2"
        Dim blnText As Boolean = words.Count > 0 AndAlso (fields.Count > 0 OrElse ProfileText OrElse blnContent)
        If words.Count > 0 AndAlso (fields.Count > 0 OrElse blnContent) AndAlso Not ProfileText Then
            Dim conds As New List(Of String)
            For i As Integer = 0 To words.Count - 1
                Dim ors As List(Of String) = fields.Select(Function(f) "UPPER(" & f & ") LIKE @W" & i).ToList()
                If blnContent Then ors.Add(InFiles(ContentIds(words(i)), "@C" & i & "_", args))
                conds.Add("(" & String.Join(" OR ", ors) & ")")
                If fields.Count > 0 Then args.Add("@W" & i) : args.Add("%" & words(i).ToUpperInvariant() & "%")
            Next
            other.Add("(" & String.Join(If(CONDFLG = 0, " OR ", " AND "), conds) & ")")
        End If
        If SCONT = "Y" AndAlso TYPEOFSEARCH = "2" AndAlso If(PS_TEXTINFILE, "").Trim() <> "" Then other.Add(InFiles(ContentIds(PS_TEXTINFILE.Trim().Trim(""""c)), "@PC", args))
        If OWNERID <> "" Then other.Add("C.OWNERID=@OWNERID") : args.Add("@OWNERID") : args.Add(OWNERID)
        If CHECKEDBY <> "" Then other.Add("C.CHECKOUTBY=@CHECKEDBY") : args.Add("@CHECKEDBY") : args.Add(CHECKEDBY)
        Dim dateCol As String = If(If(FILEMODE, "").IndexOf("Modified", StringComparison.OrdinalIgnoreCase) >= 0, "C.FILEMODIFIEDDATE", "C.FILECREATEDDATE")
        Dim dt As Date
        ' A profile search (TYPEOFSEARCH 2) gives its created and modified dates as PS_ criteria
        ' (see DateRange); the dialog's own date range, checked for it, is not the user's there.
        For Each pd As String() In {New String() {"C.FILECREATEDDATE", PS_CRDTCRITERIA, PS_CRDTVALUE, "@CR"}, New String() {"C.FILEMODIFIEDDATE", PS_MDDTCRITERIA, PS_MDDTVALUE, "@MD"}}
            Dim range() As Date = DateRange(pd(1), pd(2))
            If range Is Nothing Then Continue For
            other.Add(pd(0) & ">=" & pd(3) & "FROM AND " & pd(0) & "<" & pd(3) & "TO")
            args.Add(pd(3) & "FROM") : args.Add(range(0)) : args.Add(pd(3) & "TO") : args.Add(range(1))
        Next
        If FROM_DT <> "" AndAlso TYPEOFSEARCH <> "2" AndAlso Date.TryParseExact(FROM_DT, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
            other.Add(dateCol & ">=@FROMDT") : args.Add("@FROMDT") : args.Add(dt.Date)
        End If
        If THROUGH_DT <> "" AndAlso TYPEOFSEARCH <> "2" AndAlso Date.TryParseExact(THROUGH_DT, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
            other.Add(dateCol & "<@THRUDT") : args.Add("@THRUDT") : args.Add(dt.Date.AddDays(1))
        End If
        If DAYS >= 0 AndAlso FILEMODE <> "" AndAlso TYPEOFSEARCH <> "2" Then
            other.Add(dateCol & ">=@DAYSDT") : args.Add("@DAYSDT") : args.Add(Date.Today.AddDays(-DAYS))
        End If
        Dim size As Double
        If FSIZE <> "" AndAlso Double.TryParse(FSIZE, size) Then
            ' The size is given in KB; the mode is "at least" or "at most".
            other.Add("C.FILESIZE" & If(If(SIZEMODE, "").IndexOf("least", StringComparison.OrdinalIgnoreCase) >= 0, ">=", "<=") & "@FSIZE")
            args.Add("@FSIZE") : args.Add(CLng(size * 1024))
        End If
        Dim folders As List(Of String) = FolderScope()
        If folders IsNot Nothing Then
            Dim names As New List(Of String)
            For i As Integer = 0 To folders.Count - 1
                names.Add("@F" & i) : args.Add("@F" & i) : args.Add(folders(i))
            Next
            sql.Append(" AND C.FOLDERID IN (" & String.Join(",", names) & ")")
        End If
        Dim conditions As DataTable = UsedConditions()
        Dim blnOr As Boolean = conditions IsNot Nothing AndAlso String.Equals(ProfileWithAbove, "Or", StringComparison.OrdinalIgnoreCase)
        If other.Count = 0 AndAlso conditions Is Nothing AndAlso Not blnText Then
            sql.Append(" AND 1=0")
        ElseIf other.Count > 0 AndAlso Not blnOr Then
            ' The index conditions and index words are checked on the rows found here.
            sql.Append(" AND " & String.Join(" AND ", other))
        End If
        If SFOLDERFILE = 2 Then sql.Append(" AND 1=0")
        Dim dtFile As DataTable = BLData.Table(sql.ToString(), args.ToArray())
        dtFile.TableName = "FILE"

        ' With index conditions or index words the rows found are checked one by one.
        If conditions IsNot Nothing OrElse (ProfileText AndAlso words.Count > 0) Then
            Dim otherIds As HashSet(Of String) = Nothing
            If blnOr AndAlso other.Count > 0 Then otherIds = MatchingOther(sql.ToString(), other, args)
            Dim inFile As Dictionary(Of String, HashSet(Of String)) = If(blnContent AndAlso ProfileText, words.Distinct().ToDictionary(Function(w) w, Function(w) ContentIds(w)), Nothing)
            For Each r As DataRow In dtFile.Select()
                If blnCancelled Then Exit For
                Dim values As DataTable = BLData.Table("SELECT PROPERTYID, PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID=@FILEID", "@FILEID", Str(r, "FFID"))
                Dim keep As Boolean = True
                If conditions IsNot Nothing Then
                    keep = MatchConditions(conditions, r, values)
                    If otherIds IsNot Nothing Then keep = keep OrElse otherIds.Contains(Str(r, "FFID"))
                End If
                If ProfileText AndAlso words.Count > 0 Then
                    ' Each word in the name or description (when asked), in an index value or inside the file (when asked).
                    Dim found As Func(Of String, Boolean) = Function(w) values.Select().Any(Function(v) Str(v, "PROPERTYVALUE").ToUpperInvariant().Contains(w.ToUpperInvariant())) OrElse
                        (fields.Count > 0 AndAlso {Str(r, "FNAME"), Str(r, "FDESC")}.Any(Function(f) f.ToUpperInvariant().Contains(w.ToUpperInvariant()))) OrElse
                        (inFile IsNot Nothing AndAlso inFile(w).Contains(Str(r, "FFID")))
                    keep = keep AndAlso If(CONDFLG = 0, words.Any(found), words.All(found))
                End If
                If Not keep Then r.Delete()
            Next
            dtFile.AcceptChanges()
        End If

        For Each name As String In {"TOKENID", "ICONID", "DOCID", "SERIESID", "SERIESNAME"}
            dtFile.Columns.Add(name, GetType(String))
        Next
        ds.Tables.Add(dtFile)

        ' The rights of the users and groups on the documents found (one row a user of each security id).
        Dim dtSecurity As New DataTable("SECURITY")
        dtSecurity.Columns.Add("SECURITYID", GetType(String))
        dtSecurity.Columns.Add("USERID", GetType(String))
        dtSecurity.Columns.Add("URIGHTS", GetType(String))
        Dim seen As New HashSet(Of String)
        For Each r As DataRow In dtFile.Rows
            If Str(r, "SEID") = "" OrElse Not seen.Add(Str(r, "SEID")) Then Continue For
            For Each s As DataRow In BLData.Table("SELECT SECURITYID, USERID, URIGHTS FROM SECURITY WHERE SECURITYID=@SECURITYID", "@SECURITYID", Str(r, "SEID")).Rows
                dtSecurity.Rows.Add(Str(s, "SECURITYID"), Str(s, "USERID"), Str(s, "URIGHTS"))
            Next
        Next
        ds.Tables.Add(dtSecurity)

        ' The searched index properties (or the COI ones) come back as columns of the result.
        Dim propIDs As New List(Of String)
        If If(COI_PROPIDs, "").Trim(","c) <> "" Then
            propIDs.AddRange(COI_PROPIDs.Split(","c).Select(Function(p) p.Trim()).Where(Function(p) p <> ""))
        ElseIf conditions IsNot Nothing Then
            For Each c As DataRow In conditions.Rows
                Dim id As String = Str(c, "PROPERTYNAME")
                If id <> "" AndAlso id <> AnyID AndAlso Not propIDs.Contains(id) Then propIDs.Add(id)
            Next
        End If
        If propIDs.Count > 0 Then
            If Not COI Then
                Dim dtPropNames As New DataTable("PROPERTIES")
                dtPropNames.Columns.Add("PROPERTYID", GetType(String))
                dtPropNames.Columns.Add("PROPERTYNAME", GetType(String))
                dtPropNames.Columns.Add("DATATYPE", GetType(String))
                For Each propID As String In propIDs
                    Dim p As DataTable = BLData.Table("SELECT PROPERTYNAME, DATATYPE FROM PROPERTIES WHERE PROPERTYID=@PROPERTYID", "@PROPERTYID", propID)
                    If p.Rows.Count > 0 Then dtPropNames.Rows.Add(propID, Str(p.Rows(0), "PROPERTYNAME"), Str(p.Rows(0), "DATATYPE"))
                Next
                ds.Tables.Add(dtPropNames)
            End If
            Dim dtProps As New DataTable("PROPVALUE")
            dtProps.Columns.Add("FFID", GetType(String))
            dtProps.Columns.Add("PROPERTYID", GetType(String))
            dtProps.Columns.Add("PROPERTYVALUE", GetType(String))
            For Each r As DataRow In dtFile.Rows
                If blnCancelled Then Exit For
                For Each propID As String In propIDs
                    Dim v As Object = BLData.Scalar("SELECT PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID=@FILEID AND PROPERTYID=@PROPERTYID", "@FILEID", Str(r, "FFID"), "@PROPERTYID", propID)
                    If v IsNot Nothing Then dtProps.Rows.Add(Str(r, "FFID"), propID, Convert.ToString(v))
                Next
            Next
            ds.Tables.Add(dtProps)
        End If
        Return ds
    End Function

    ''' <summary>
    ''' The folders searched: Nothing for the whole repository, else the folder the search path
    ''' ends in (an ID path "\FD..\FD..") and, unless only that folder is searched, those under it.
    ''' </summary>
    Private Function FolderScope() As List(Of String)
        Dim path As String = If(SPATH, "").Trim()
        Dim last As String = path.Split(New Char() {"\"c, ">"c}, StringSplitOptions.RemoveEmptyEntries).LastOrDefault()
        If last Is Nothing OrElse Not last.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim found As New List(Of String) From {last}
        If SRCH_IN_CURNT_FOLDER Then Return found
        Dim i As Integer = 0
        While i < found.Count
            For Each r As DataRow In BLData.Table("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER=@ID", "@ID", found(i)).Rows
                Dim id As String = Str(r, "FOLDERID")
                If Not found.Contains(id) Then found.Add(id)
            Next
            i += 1
        End While
        Return found
    End Function

    ''' <summary>
    ''' The documents whose content holds the text (its words in this order), as the indexing
    ''' service's full-text index finds them: the Lucene index in "Idx Data" under the server's
    ''' DocsLocation (HKLM\Software\Melranex\DVSB\Server), its TEXT field analysed as the service
    ''' writes it; a version's entry (FILEID the document's ID, "V" and its number) counts for its document.
    ''' </summary>
    Private Shared Function ContentIds(ByVal text As String) As HashSet(Of String)
        Dim ids As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False)
        Dim idx As String = If(key Is Nothing, "", CStr(key.GetValue("DocsLocation", ""))) & "Idx Data"
        If Not IO.Directory.Exists(idx) Then Return ids
        Using dir As Lucene.Net.Store.FSDirectory = Lucene.Net.Store.FSDirectory.Open(idx)
            If Not Lucene.Net.Index.DirectoryReader.IndexExists(dir) Then Return ids
            Dim query As New Lucene.Net.Search.PhraseQuery
            Using analyzer As New Lucene.Net.Analysis.Standard.StandardAnalyzer(Lucene.Net.Util.LuceneVersion.LUCENE_48), tokens As Lucene.Net.Analysis.TokenStream = analyzer.GetTokenStream("TEXT", text)
                Dim term As Lucene.Net.Analysis.TokenAttributes.ICharTermAttribute = tokens.AddAttribute(Of Lucene.Net.Analysis.TokenAttributes.ICharTermAttribute)()
                Dim inc As Lucene.Net.Analysis.TokenAttributes.IPositionIncrementAttribute = tokens.AddAttribute(Of Lucene.Net.Analysis.TokenAttributes.IPositionIncrementAttribute)()
                Dim pos As Integer = -1
                tokens.Reset()
                While tokens.IncrementToken()
                    pos += inc.PositionIncrement
                    query.Add(New Lucene.Net.Index.Term("TEXT", term.ToString()), pos)
                End While
                tokens.End()
            End Using
            If query.GetTerms().Length = 0 Then Return ids
            Using reader As Lucene.Net.Index.DirectoryReader = Lucene.Net.Index.DirectoryReader.Open(dir)
                Dim searcher As New Lucene.Net.Search.IndexSearcher(reader)
                For Each hit As Lucene.Net.Search.ScoreDoc In searcher.Search(query, Math.Max(1, reader.MaxDoc)).ScoreDocs
                    Dim id As String = searcher.Doc(hit.Doc).Get("FILEID")
                    ids.Add(If(id.Length > 10, id.Substring(0, 10), id))
                Next
            End Using
        End Using
        Return ids
    End Function

    ''' <summary>The SQL condition that a document is one of the IDs (named parameters prefix0, prefix1 ...; "1=0" for none).</summary>
    Private Shared Function InFiles(ByVal ids As HashSet(Of String), ByVal prefix As String, ByVal args As List(Of Object)) As String
        If ids.Count = 0 Then Return "1=0"
        Dim names As New List(Of String)
        For Each id As String In ids
            names.Add(prefix & names.Count) : args.Add(names.Last()) : args.Add(id)
        Next
        ' Firebird takes at most 1500 values in one IN list.
        Return "(" & String.Join(" OR ", Enumerable.Range(0, (names.Count + 999) \ 1000).Select(Function(k) "C.FILEID IN (" & String.Join(",", names.Skip(k * 1000).Take(1000)) & ")")) & ")"
    End Function

    ''' <summary>The condition rows that name a profile or a property.</summary>
    Private Function UsedConditions() As DataTable
        If SPROFILE <> "1" OrElse ProfileConditions Is Nothing Then Return Nothing
        Dim dt As DataTable = ProfileConditions.Clone()
        For Each r As DataRow In ProfileConditions.Rows
            If r.RowState = DataRowState.Deleted Then Continue For
            If (Str(r, "PROFILENAME") <> "" AndAlso Str(r, "PROFILENAME") <> AnyID) OrElse (Str(r, "PROPERTYNAME") <> "" AndAlso Str(r, "PROPERTYNAME") <> AnyID) Then dt.ImportRow(r)
        Next
        Return If(dt.Rows.Count = 0, Nothing, dt)
    End Function

    ''' <summary>The IDs of the files that meet the other criteria on their own.</summary>
    Private Function MatchingOther(ByVal sql As String, ByVal other As List(Of String), ByVal args As List(Of Object)) As HashSet(Of String)
        Dim ids As New HashSet(Of String)
        For Each r As DataRow In BLData.Table(sql & " AND " & String.Join(" AND ", other), args.ToArray()).Rows
            ids.Add(Str(r, "FFID"))
        Next
        Return ids
    End Function

    ''' <summary>The file's profile and index values against the conditions, row after row.</summary>
    Private Function MatchConditions(ByVal conditions As DataTable, ByVal file As DataRow, ByVal values As DataTable) As Boolean
        Dim result As Boolean = True
        Dim first As Boolean = True
        For Each c As DataRow In conditions.Rows
            Dim ok As Boolean = MatchCondition(c, file, values)
            If first Then
                result = ok
                first = False
            ElseIf String.Equals(Str(c, "CONDITION"), "OR", StringComparison.OrdinalIgnoreCase) Then
                result = result OrElse ok
            Else
                result = result AndAlso ok
            End If
        Next
        Return result
    End Function

    Private Function MatchCondition(ByVal c As DataRow, ByVal file As DataRow, ByVal values As DataTable) As Boolean
        Dim profile As String = Str(c, "PROFILENAME")
        If profile <> "" AndAlso profile <> AnyID AndAlso Not String.Equals(Str(file, "PROFID"), profile, StringComparison.OrdinalIgnoreCase) Then Return False
        Dim prop As String = Str(c, "PROPERTYNAME")
        Dim wanted As String = Str(c, "PROPERTYVALUE")
        If prop = "" OrElse prop = AnyID Then
            If wanted = "" OrElse wanted = ProfileAny Then Return True
            ' The value in any property.
            Return values.Select().Any(Function(v) Compare(Str(v, "PROPERTYVALUE"), Str(c, "CRITERIA"), wanted, Str(c, "DATATYPE")))
        End If
        Dim stored As DataRow = values.Select().FirstOrDefault(Function(v) String.Equals(Str(v, "PROPERTYID"), prop, StringComparison.OrdinalIgnoreCase))
        Dim have As String = If(stored Is Nothing, "", Str(stored, "PROPERTYVALUE"))
        If wanted = ProfileEmpty Then Return have = ""
        If wanted = "" OrElse wanted = ProfileAny Then Return stored IsNot Nothing
        If stored Is Nothing Then Return False
        Return Compare(have, Str(c, "CRITERIA"), wanted, Str(c, "DATATYPE"))
    End Function

    ''' <summary>
    ''' The days [from, to) a date criterion of the profile search stands for: IS a named period
    ''' (TODAY, LASTWEEK, NEXT3MONTHS ...) or one date, IN the last n days, WITHIN the next n days,
    ''' BETWEEN two dates (MM/dd/yyyy joined by ♠), =, &lt;, &gt; one date; Nothing for any other.
    ''' </summary>
    Private Shared Function DateRange(ByVal criteria As String, ByVal value As String) As Date()
        Dim us As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim today As Date = Date.Today, d1, d2 As Date, n As Integer
        Dim week As Date = today.AddDays(-((7 + today.DayOfWeek - Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek) Mod 7))
        Dim month As New Date(today.Year, today.Month, 1), year As New Date(today.Year, 1, 1)
        value = If(value, "").Trim()
        Select Case If(criteria, "").Trim().ToUpperInvariant()
            Case "IN" : If Integer.TryParse(value, n) Then Return {today.AddDays(-n), today.AddDays(1)}
            Case "WITHIN" : If Integer.TryParse(value, n) Then Return {today, today.AddDays(n + 1)}
            Case "BETWEEN"
                Dim parts() As String = value.Split("♠"c)
                If parts.Length = 2 AndAlso Date.TryParse(parts(0), us, Globalization.DateTimeStyles.None, d1) AndAlso Date.TryParse(parts(1), us, Globalization.DateTimeStyles.None, d2) Then Return {d1.Date, d2.Date.AddDays(1)}
            Case "IS", "="
                Select Case value.ToUpperInvariant()
                    Case "TODAY" : Return {today, today.AddDays(1)}
                    Case "YESTERDAY" : Return {today.AddDays(-1), today}
                    Case "TOMORROW" : Return {today.AddDays(1), today.AddDays(2)}
                    Case "THISWEEK" : Return {week, week.AddDays(7)}
                    Case "LASTWEEK" : Return {week.AddDays(-7), week}
                    Case "NEXTWEEK" : Return {week.AddDays(7), week.AddDays(14)}
                    Case "THISMONTH" : Return {month, month.AddMonths(1)}
                    Case "LASTMONTH" : Return {month.AddMonths(-1), month}
                    Case "NEXTMONTH" : Return {month.AddMonths(1), month.AddMonths(2)}
                    Case "LAST3MONTHS" : Return {month.AddMonths(-3), month}
                    Case "NEXT3MONTHS" : Return {month.AddMonths(1), month.AddMonths(4)}
                    Case "LAST6MONTHS" : Return {month.AddMonths(-6), month}
                    Case "NEXT6MONTHS" : Return {month.AddMonths(1), month.AddMonths(7)}
                    Case "THISYEAR" : Return {year, year.AddYears(1)}
                    Case "LASTYEAR" : Return {year.AddYears(-1), year}
                    Case "NEXTYEAR" : Return {year.AddYears(1), year.AddYears(2)}
                End Select
                If Date.TryParse(value, us, Globalization.DateTimeStyles.None, d1) Then Return {d1.Date, d1.Date.AddDays(1)}
            Case "<" : If Date.TryParse(value, us, Globalization.DateTimeStyles.None, d1) Then Return {New Date(1, 1, 1), d1.Date}
            Case ">" : If Date.TryParse(value, us, Globalization.DateTimeStyles.None, d1) Then Return {d1.Date.AddDays(1), New Date(9999, 12, 31)}
        End Select
        Return Nothing
    End Function

    ''' <summary>A stored value against the wanted one: IS (equal), CONTAINS, or =, &lt;, &gt; by kind; IN, WITHIN, BETWEEN and a date's IS by DateRange.</summary>
    Private Shared Function Compare(ByVal have As String, ByVal criteria As String, ByVal wanted As String, ByVal datatype As String) As Boolean
        Dim crit As String = criteria.Trim().ToUpperInvariant()
        If crit = "IN" OrElse crit = "WITHIN" OrElse crit = "BETWEEN" OrElse (crit = "IS" AndAlso String.Equals(datatype, "DATE", StringComparison.OrdinalIgnoreCase)) Then
            ' A date index against the days the criterion stands for.
            Dim range() As Date = DateRange(crit, wanted), d As Date
            Return range IsNot Nothing AndAlso Date.TryParse(have, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) AndAlso d >= range(0) AndAlso d < range(1)
        End If
        Select Case crit
            Case "CONTAINS"
                Return have.IndexOf(wanted, StringComparison.OrdinalIgnoreCase) >= 0
            Case "IS", ""
                Return String.Equals(have.Trim(), wanted.Trim(), StringComparison.OrdinalIgnoreCase)
        End Select
        Dim cmp As Integer
        Dim a, b As Double
        Dim da, db As Date
        If Not String.Equals(datatype, "DATE", StringComparison.OrdinalIgnoreCase) AndAlso Double.TryParse(have, a) AndAlso Double.TryParse(wanted, b) Then
            cmp = a.CompareTo(b)
        ElseIf Date.TryParse(have, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, da) AndAlso Date.TryParse(wanted, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, db) Then
            cmp = da.Date.CompareTo(db.Date)
        Else
            cmp = String.Compare(have, wanted, StringComparison.OrdinalIgnoreCase)
        End If
        Select Case criteria.Trim()
            Case "=" : Return cmp = 0
            Case "<" : Return cmp < 0
            Case ">" : Return cmp > 0
            Case "<=" : Return cmp <= 0
            Case ">=" : Return cmp >= 0
            Case "<>", "!=" : Return cmp <> 0
        End Select
        Return False
    End Function
End Class
