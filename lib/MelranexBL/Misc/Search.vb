Imports System.Text

''' <summary>
''' A search for documents by words in their name (SFNAME), description (SDESC) and notes (SNOTE),
''' each "Y" or "N". SEARCHTEXT holds the words; CONDFLG 1 wants all of them, 0 any of them, 2
''' the text as one phrase (quotes around it are dropped). The result has a FILE table (FFID,
''' FNAME, FDESC, OWNERID, SEID, VERSIONS, MDDATE, IDNAMEPATH "id>folder\name"), a SECURITY table
''' of the security IDs met (SECURITYID) and, for the properties in COI_PROPIDs, a PROPVALUE table
''' (FFID, PROPERTYID, PROPERTYVALUE).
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

    ''' <summary>Runs the search and returns its result tables.</summary>
    Public Function SetSearchQueryFromDB() As DataSet
        blnCancelled = False
        Dim ds As New DataSet
        Dim fields As New List(Of String)
        If SFNAME = "Y" Then fields.Add("C.FILENAME")
        If SDESC = "Y" Then fields.Add("C.FILEDESC")
        If SNOTE = "Y" Then fields.Add("C.NOTES")
        Dim words As List(Of String)
        Dim text As String = If(SEARCHTEXT, "").Trim()
        If CONDFLG = 2 Then
            words = New List(Of String) From {text.Trim(""""c)}
        Else
            words = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End If
        words.RemoveAll(Function(w) w = "")

        Dim sql As New StringBuilder("SELECT C.FILEID AS FFID, C.FILENAME AS FNAME, C.FILEDESC AS FDESC, C.OWNERID, C.SECURITYID AS SEID, C.VERSIONS, C.FILEMODIFIEDDATE AS MDDATE, F.FOLDERNAME FROM CONTAINER C LEFT JOIN FOLDERSTRUCTURE F ON F.FOLDERID=C.FOLDERID")
        Dim args As New List(Of Object)
        If fields.Count = 0 OrElse words.Count = 0 Then
            sql.Append(" WHERE 1=0")
        Else
            Dim conds As New List(Of String)
            For i As Integer = 0 To words.Count - 1
                conds.Add("(" & String.Join(" OR ", fields.Select(Function(f) "UPPER(" & f & ") LIKE @W" & i)) & ")")
                args.Add("@W" & i) : args.Add("%" & words(i).ToUpperInvariant() & "%")
            Next
            sql.Append(" WHERE " & String.Join(If(CONDFLG = 0, " OR ", " AND "), conds))
        End If
        Dim dtFile As DataTable = BLData.Table(sql.ToString(), args.ToArray())
        dtFile.TableName = "FILE"
        dtFile.Columns.Add("IDNAMEPATH", GetType(String))
        For Each r As DataRow In dtFile.Rows
            r("IDNAMEPATH") = Str(r, "FFID") & ">" & Str(r, "FOLDERNAME") & "\" & Str(r, "FNAME")
        Next
        dtFile.Columns.Remove("FOLDERNAME")
        ds.Tables.Add(dtFile)

        Dim dtSecurity As New DataTable("SECURITY")
        dtSecurity.Columns.Add("SECURITYID", GetType(String))
        For Each r As DataRow In dtFile.Rows
            If dtSecurity.Select("SECURITYID='" & Str(r, "SEID").Replace("'", "''") & "'").Length = 0 Then dtSecurity.Rows.Add(Str(r, "SEID"))
        Next
        ds.Tables.Add(dtSecurity)

        If If(COI_PROPIDs, "").Trim(","c) <> "" Then
            Dim dtProps As New DataTable("PROPVALUE")
            dtProps.Columns.Add("FFID", GetType(String))
            dtProps.Columns.Add("PROPERTYID", GetType(String))
            dtProps.Columns.Add("PROPERTYVALUE", GetType(String))
            For Each r As DataRow In dtFile.Rows
                If blnCancelled Then Exit For
                For Each propID As String In COI_PROPIDs.Split(","c).Where(Function(p) p.Trim() <> "")
                    Dim v As Object = BLData.Scalar("SELECT PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID=@FILEID AND PROPERTYID=@PROPERTYID", "@FILEID", Str(r, "FFID"), "@PROPERTYID", propID.Trim())
                    If v IsNot Nothing Then dtProps.Rows.Add(Str(r, "FFID"), propID.Trim(), Convert.ToString(v))
                Next
            Next
            ds.Tables.Add(dtProps)
        End If
        Return ds
    End Function
End Class
