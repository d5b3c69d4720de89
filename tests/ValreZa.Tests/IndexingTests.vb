Imports System.IO
Imports Lucene.Net.Index
Imports Lucene.Net.Search
Imports Microsoft.Win32
Imports Xunit

' Starts the indexing service the way the Service Control Manager does (OnStart/OnStop) with its
' settings in the registry, on the test database DVSBTEST (DB_NAME and DB_PASSWORD override the
' database and password): the service opens its own database (ZenriMex) in OnStart and is handed
' the test database before its first pass. Each test has its own store folder; the index is read
' back with Lucene.Net 4.8.
Public Class IndexingTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")
    Shared ReadOnly Settings As String() = {"DocsLocation", "Server", "DBpwd", "ContentsIndex"}

    Private Class ServiceControl
        Inherits Global.ValreZa.ValreZa
        Public Sub Start()
            OnStart(New String() {})
        End Sub
        Public Sub [Stop]()
            OnStop()
        End Sub
    End Class

    Private ReadOnly store As String = Path.Combine(Path.GetTempPath(), "valreza-" & Guid.NewGuid.ToString("N")) & "/"

    Private Shared Function TestDB() As DBOperation.clsDBOperation
        ' Not pooled: the service clears the pool of its connection after each pass, which would close one of the test's in use.
        Return New DBOperation.clsDBOperation("Server=127.0.0.1;Database=" & Db & ";User=SYSDBA;Password=" & Pwd & ";Pooling=false")
    End Function

    Private Shared Sub Sql(ByVal ParamArray statements() As String)
        Using objDB = TestDB()
            For Each statement In statements
                objDB.cmdExecuteNonQuery(statement)
            Next
        End Using
    End Sub

    Private Shared Function Scalar(ByVal statement As String) As Object
        Using objDB = TestDB()
            Return objDB.cmdExecuteScalar(statement)
        End Using
    End Function

    ''' <summary>A folder FD0000097x with file FL0000097x (a text file holding text, kept in the database as the client files it) waiting to be indexed.</summary>
    Private Sub NewFile(ByVal n As Integer, ByVal text As String)
        Dim fd = "FD0000097" & n, fl = "FL0000097" & n
        Sql("DELETE FROM CONTAINER WHERE FILEID='" & fl & "'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID='" & fd & "'",
            "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, OWNERID, FOLDERDELETEFLAG, INDEXFLG, SECURITYID) VALUES ('" & fd & "', 'Harbour', 'UR0001', 'N', 'N', 'SE00000000')")
        Using objDB = TestDB()
            objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG, INDEXFLG, OCR_FLAG, DOCUMENT) VALUES ('" & fl & "', 'minutes.txt', '" & fd & "', 'UR0001', 'N', 'N', 0, @DOC)",
                                     New ArrayList From {"@DOC"}, New ArrayList From {System.Text.Encoding.UTF8.GetBytes(text)})
        End Using
    End Sub

    ''' <summary>Runs the service until the condition holds (at most a minute), then does running (if given) while it still runs, and stops it.</summary>
    Private Sub RunService(ByVal done As Func(Of Boolean), Optional ByVal running As Action = Nothing)
        Dim key = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim saved = Settings.Select(Function(name) key.GetValue(name)).ToArray()
        key.SetValue("DocsLocation", store)
        key.SetValue("Server", "127.0.0.1")
        key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        key.SetValue("ContentsIndex", "True")
        Dim service As New ServiceControl()
        Try
            service.Start()
            service.objDB = TestDB()
            Dim until = Now.AddMinutes(1)
            Do Until done() OrElse Now > until
                Threading.Thread.Sleep(200)
            Loop
            If running IsNot Nothing Then running()
            service.Stop()
            ' A pass still running when the service stops ends on the closed connection.
            Threading.Thread.Sleep(1000)
        Finally
            For i = 0 To Settings.Length - 1
                If saved(i) Is Nothing Then key.DeleteValue(Settings(i), False) Else key.SetValue(Settings(i), saved(i))
            Next
        End Try
    End Sub

    Private Function Search(ByVal field As String, ByVal word As String) As String()
        Using dir = Lucene.Net.Store.FSDirectory.Open(store & "Idx Data"), reader = DirectoryReader.Open(dir)
            Dim searcher As New IndexSearcher(reader)
            Return searcher.Search(New TermQuery(New Term(field, word)), 10).ScoreDocs.Select(Function(hit) searcher.Doc(hit.Doc).Get("FILEID")).ToArray()
        End Using
    End Function

    Private Shared Sub NothingElsePending()
        Sql("UPDATE CONTAINER SET INDEXFLG='Y'", "UPDATE FOLDERSTRUCTURE SET INDEXFLG='Y'", "UPDATE FILEVERSION SET INDEXFLG='Y'", "DELETE FROM INDEX_DELETE")
    End Sub

    <Fact>
    Public Sub DocumentRowWithTextIsIndexedAndFoundByASearchTerm()
        NothingElsePending()
        NewFile(1, "Minutes of the lighthouse committee")
        ' The client's Advanced Search with only "Inside File" ticked, as its dialog hands it to the business layer.
        MelranexBL.mainmodule.ConnectionString = "Data Source=localhost;Initial Catalog=" & Db & ";User ID=DVSBSA;password =" & Pwd
        Dim insideFile As Func(Of String, String()) = Function(word) New MelranexBL.Search With {.UserID = "UR0001", .CONDFLG = 1, .SCONT = "Y", .SPATH = "DV", .SEARCHTEXT = word, .TYPEOFSEARCH = "1"}.
            SetSearchQueryFromDB().Tables("FILE").Select().Select(Function(r) CStr(r("FFID")).Trim()).ToArray()
        Dim byItsWord As String() = Nothing, byAnother As String() = Nothing
        RunService(Function() CStr(Scalar("SELECT INDEXFLG FROM CONTAINER WHERE FILEID='FL00000971'")) = "Y",
                   Sub()
                       byItsWord = insideFile("lighthouse")
                       byAnother = insideFile("harbour")
                   End Sub)
        Assert.Equal({"FL00000971"}, Search("TEXT", "lighthouse"))
        Assert.Equal({"FL00000971"}, byItsWord)
        Assert.DoesNotContain("FL00000971", byAnother)
        ' The folder is indexed by its name.
        Assert.Equal({"FD00000971"}, Search("FILENAME", "harbour"))
    End Sub

    <Fact>
    Public Sub DeletedFilesEntryLeavesTheIndex()
        NothingElsePending()
        NewFile(2, "Tide tables for the pier")
        RunService(Function() CStr(Scalar("SELECT INDEXFLG FROM CONTAINER WHERE FILEID='FL00000972'")) = "Y")
        Assert.Equal({"FL00000972"}, Search("TEXT", "pier"))
        ' The client's delete (to the recycle bin).
        Sql("EXECUTE PROCEDURE DELETEFILEFOLDER('FL00000972', 'UR0001')")
        RunService(Function() CStr(Scalar("SELECT INDEXFLG FROM CONTAINER WHERE FILEID='FL00000972'")) = "Y")
        Assert.Empty(Search("TEXT", "pier"))
        Assert.Equal({"FD00000972"}, Search("FILENAME", "harbour"))
    End Sub
End Class
