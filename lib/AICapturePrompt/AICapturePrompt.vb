Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization
Imports MelranexBL

''' <summary>
''' Asks the AI service for the index values of documents. For each file its text (Index_Filter)
''' goes to the service (an OpenAI-style chat completions address, SERVERSETTINGS AIAPIURL, with the
''' model AIAPIMODEL and the key AIAPIKEY as EncryptString stores it) with the prompts of the index
''' properties (AICAPTURESETTINGS): those of one profile (RunProfileIndexCapture) or of every
''' profile (RunAICaptureCore). The answer, a JSON object of property id to value, gives per file a
''' DataSet: table VALUES (PROPERTYID, PROPERTYNAME, PROPERTYVALUE) and table META (AILID: the
''' call's row in AI_TRANSACTLOG, FILENAME). A service not set up, or one that fails, raises
''' AICaptureException.
''' </summary>
Public Class AICapturePrompt

    ''' <summary>How much of a document's text is sent.</summary>
    Private Const MAX_TEXT As Integer = 12000

    Private ReadOnly strConnection As String
    Private ReadOnly strUser As String

    Public Sub New(ByVal connectionString As String, ByVal strUserID As String)
        strConnection = connectionString
        strUser = strUserID
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(strConnection), DVCommon.ModMain.connectionString, strConnection))
    End Function

    ''' <summary>The files to read, by the name the caller lists them under (only files that exist).</summary>
    Public Function GetFilePathDictionary(ByVal filelist As ArrayList, Optional ByVal cts As CancellationTokenSource = Nothing) As Dictionary(Of String, String)
        Dim files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each item As Object In filelist
            If cts IsNot Nothing Then cts.Token.ThrowIfCancellationRequested()
            Dim strPath As String = item.ToString
            If File.Exists(strPath) AndAlso Not files.ContainsKey(strPath) Then files.Add(strPath, Path.GetFullPath(strPath))
        Next
        Return files
    End Function

    ''' <summary>The values the prompts of every profile find in the files.</summary>
    Public Function RunAICaptureCore(ByVal files As Dictionary(Of String, String), Optional ByVal cts As CancellationTokenSource = Nothing) As Dictionary(Of String, DataSet)
        Return Capture("", files, If(cts Is Nothing, CancellationToken.None, cts.Token))
    End Function

    ''' <summary>The values the prompts of a profile find in the files.</summary>
    Public Function RunProfileIndexCapture(ByVal strProfileID As String, ByVal strProfileName As String, ByVal filelist As ArrayList, ByVal strUserID As String, Optional ByVal token As CancellationToken = Nothing) As Dictionary(Of String, DataSet)
        Return Capture(strProfileID, GetFilePathDictionary(filelist), token)
    End Function

    Private Function Capture(ByVal strProfileID As String, ByVal files As Dictionary(Of String, String), ByVal token As CancellationToken) As Dictionary(Of String, DataSet)
        Dim results As New Dictionary(Of String, DataSet)(StringComparer.OrdinalIgnoreCase)
        Using db As ParamDatabase = OpenDB()
            Dim strUrl As String = Setting(db, "AIAPIURL")
            If strUrl = "" Then Throw New AICaptureException("The AI service is not set up.")
            Dim strModel As String = Setting(db, "AIAPIMODEL")
            Dim strKey As String = Setting(db, "AIAPIKEY")
            If strKey <> "" Then strKey = DecryptString(strKey)
            Dim prompts As DataTable = If(strProfileID = "",
                db.Table("SELECT DISTINCT A.PROPERTYID, P.PROPERTYNAME, A.PROMPT FROM AICAPTURESETTINGS A INNER JOIN PROPERTIES P ON P.PROPERTYID = A.PROPERTYID"),
                db.Table("SELECT A.PROPERTYID, P.PROPERTYNAME, A.PROMPT FROM AICAPTURESETTINGS A INNER JOIN PROPERTIES P ON P.PROPERTYID = A.PROPERTYID WHERE A.PROFILEID = @PROFILEID", "@PROFILEID", strProfileID))
            If prompts.Rows.Count = 0 Then Throw New AICaptureException("No index property of the profile has an AI capture prompt.")
            For Each kv As KeyValuePair(Of String, String) In files
                token.ThrowIfCancellationRequested()
                Dim strText As String = If(Index_Filter.Parser.IsParseable(kv.Value), Index_Filter.Parser.Parse(kv.Value), "")
                If strText.Length > MAX_TEXT Then strText = strText.Substring(0, MAX_TEXT)
                Dim intTokens As Integer
                Dim answer As Dictionary(Of String, Object)
                Try
                    answer = Ask(strUrl, strModel, strKey, prompts, strText, intTokens)
                Catch ex As Exception
                    WriteLog(strProfileID, kv.Key, 0, "Failed", db)
                    Throw New AICaptureException("The AI service could not read " & Path.GetFileName(kv.Key) & ": " & ex.Message, ex)
                End Try
                Dim ds As New DataSet
                Dim dtValues As DataTable = ds.Tables.Add("VALUES")
                For Each strCol As String In {"PROPERTYID", "PROPERTYNAME", "PROPERTYVALUE"}
                    dtValues.Columns.Add(strCol, GetType(String))
                Next
                For Each dr As DataRow In prompts.Rows
                    Dim value As Object = Nothing
                    If answer.TryGetValue(dr("PROPERTYID").ToString.Trim, value) AndAlso value IsNot Nothing AndAlso value.ToString <> "" Then
                        dtValues.Rows.Add(dr("PROPERTYID").ToString.Trim, dr("PROPERTYNAME"), value.ToString)
                    End If
                Next
                Dim dtMeta As DataTable = ds.Tables.Add("META")
                dtMeta.Columns.Add("AILID", GetType(Integer))
                dtMeta.Columns.Add("FILENAME", GetType(String))
                dtMeta.Rows.Add(WriteLog(strProfileID, kv.Key, intTokens, "Done", db), Path.GetFileName(kv.Key))
                results(kv.Key) = ds
            Next
        End Using
        Return results
    End Function

    Private Shared Function Setting(ByVal db As ParamDatabase, ByVal strTag As String) As String
        Return Convert.ToString(db.Value("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = @TAG", "@TAG", strTag)).Trim
    End Function

    ''' <summary>Notes the call in AI_TRANSACTLOG and gives its AILID.</summary>
    Private Function WriteLog(ByVal strProfileID As String, ByVal strFile As String, ByVal intTokens As Integer, ByVal strStatus As String, ByVal db As ParamDatabase) As Integer
        Dim stamp As Date = Date.Now
        db.Execute("INSERT INTO AI_TRANSACTLOG (USERID, FILENAME, PROFILEID, TRANSDATE, TOTALTOKENS, STATUS) VALUES (@USERID, @FILENAME, @PROFILEID, @DATE, @TOKENS, @STATUS)",
                   "@USERID", strUser, "@FILENAME", Path.GetFileName(strFile), "@PROFILEID", If(strProfileID = "", Nothing, strProfileID), "@DATE", stamp, "@TOKENS", intTokens, "@STATUS", strStatus)
        Return CInt(db.Value("SELECT MAX(AILID) FROM AI_TRANSACTLOG WHERE USERID = @USERID AND FILENAME = @FILENAME", "@USERID", strUser, "@FILENAME", Path.GetFileName(strFile)))
    End Function

    ''' <summary>One chat completion: the fields and the document in, a JSON object of values out.</summary>
    Private Shared Function Ask(ByVal strUrl As String, ByVal strModel As String, ByVal strKey As String, ByVal prompts As DataTable, ByVal strText As String, ByRef intTokens As Integer) As Dictionary(Of String, Object)
        Dim json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
        Dim fields As New StringBuilder
        For Each dr As DataRow In prompts.Rows
            fields.AppendLine(dr("PROPERTYID").ToString.Trim & ": " & dr("PROMPT").ToString)
        Next
        Dim request As New Dictionary(Of String, Object) From {
            {"model", strModel}, {"temperature", 0},
            {"messages", New Object() {
                New Dictionary(Of String, Object) From {{"role", "system"}, {"content", "You read documents and answer only with a JSON object whose keys are the field ids asked for and whose values are the text the document gives for them (an empty string when it gives none)."}},
                New Dictionary(Of String, Object) From {{"role", "user"}, {"content", "Fields:" & vbLf & fields.ToString & vbLf & "Document:" & vbLf & strText}}}}}
        Dim strAnswer As String
        Using web As New WebClient With {.Encoding = Encoding.UTF8}
            web.Headers(HttpRequestHeader.ContentType) = "application/json"
            If strKey <> "" Then web.Headers(HttpRequestHeader.Authorization) = "Bearer " & strKey
            strAnswer = web.UploadString(strUrl.TrimEnd("/"c) & "/chat/completions", json.Serialize(request))
        End Using
        Dim reply As Dictionary(Of String, Object) = json.Deserialize(Of Dictionary(Of String, Object))(strAnswer)
        Dim usage = TryCast(If(reply.ContainsKey("usage"), reply("usage"), Nothing), Dictionary(Of String, Object))
        intTokens = If(usage IsNot Nothing AndAlso usage.ContainsKey("total_tokens"), CInt(usage("total_tokens")), 0)
        Dim strContent As String = CType(CType(CType(reply("choices"), ArrayList)(0), Dictionary(Of String, Object))("message"), Dictionary(Of String, Object))("content").ToString
        ' The object may come inside a fenced block or with words around it.
        Dim intStart As Integer = strContent.IndexOf("{"c), intEnd As Integer = strContent.LastIndexOf("}"c)
        If intStart < 0 OrElse intEnd < intStart Then Throw New InvalidDataException("The answer holds no values.")
        Return json.Deserialize(Of Dictionary(Of String, Object))(strContent.Substring(intStart, intEnd - intStart + 1))
    End Function

End Class
