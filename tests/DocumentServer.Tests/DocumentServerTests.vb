Imports System.Net.Sockets
Imports System.Text
Imports FirebirdSql.Data.FirebirdClient
Imports Xunit

' The document server stand-in answering the desktop client's socket calls. Every request and
' reply here follows 018_ZenriMex/src/clsClientSocket.vb (the lines are quoted); clsClientSocket
' itself links to the stand-in in the client's tests (tests/ZenriMex.Tests).
Public Class DocumentServerTests
    Implements IClassFixture(Of DocumentServerTests.Running), IDisposable

    ' The stand-in on a free loopback port, pointed at the test database DVSBTEST that
    ' db/setup.sh creates (password DB_PASSWORD, default masterkey).
    Public Class Running
        Implements IDisposable
        Public ReadOnly Settings As New Global.DocumentServer.ServerSettings()
        Public ReadOnly Server As Global.DocumentServer.DocumentServer
        Public ReadOnly Port As Integer

        Public Sub New()
            Settings.Port = 0
            Settings.SQLInstanceName = "localhost"
            Settings.DBName = "DVSBTEST"
            Settings.DBUser = "DVSBSA"
            Settings.DBPassword = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
            Settings.DBpwd = "c3RvcmVkLWZvcm0="
            Settings.AD = "True"
            Settings.DomainUsers("alice") = "pw-alice"
            Server = New Global.DocumentServer.DocumentServer(Settings)
            Port = Server.Start()
        End Sub

        ' Runs one statement on the test database with its values as parameters @P0, @P1 ...
        Public Sub Execute(statement As String, ParamArray values() As Object)
            Using connection As New FbConnection(Settings.ConnectionString), command As New FbCommand(statement, connection)
                For i = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@P" & i, values(i))
                Next
                connection.Open()
                command.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Stop()
        End Sub
    End Class

    Private ReadOnly fixture As Running
    Private ReadOnly clientsocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

    ' InitilizeConn and DoTalk: connect, then answer "CON5" with "USE5user" until "SEN5" ends the talk.
    Public Sub New(running As Running)
        fixture = running
        clientsocket.Connect(New Net.IPEndPoint(Net.Dns.Resolve("127.0.0.1").AddressList(0), fixture.Port))
        Assert.StartsWith("CON5", Receive(512))
        SendMessage("USE5" + "user")
        Assert.Equal("SEN5", Receive(512))
    End Sub

    ' SendMessage(clientsocket, X.ToString), then clientsocket.Receive(New [Byte](4096) {}),
    ' Encoding.ASCII.GetString and servermessage.Trim(vbNullChar).
    Private Function Ask(command As String) As String
        SendMessage(command)
        Return Receive(4096)
    End Function

    Private Sub SendMessage(message As String)
        Dim mbytesmessage As Byte() = Encoding.ASCII.GetBytes(message)
        clientsocket.Send(mbytesmessage, mbytesmessage.Length, 0)
    End Sub

    Private Function Receive(size As Integer) As String
        Dim serverbyte As Byte() = New [Byte](size) {}
        clientsocket.Receive(serverbyte, serverbyte.Length, 0)
        Return Encoding.ASCII.GetString(serverbyte).Trim(vbNullChar)
    End Function

    ' DATABASEINFORMATION: "DBI5" -> "DBI5" DBName>SQLInstanceName>DBpwd>AD, the four registry values.
    <Fact>
    Public Sub DatabaseInformationNamesTheConfiguredDatabase()
        Dim servermessage = Ask("DBI5")
        Assert.Equal("DBI5", servermessage.Substring(0, 4))
        Dim strUserInfo As String() = servermessage.Substring(4).Split(">"c)
        Assert.Equal({"DVSBTEST", "localhost", "c3RvcmVkLWZvcm0=", "True"}, strUserInfo)
    End Sub

    ' GETALLUSERCOUNTS: "AUC5" -> "AUC5" and the fields FrmDVnewuser reads: (1) licensed,
    ' (2) named, (3) read-only, (4) external users, (5)-(7) licence keys. A read-only, a deleted
    ' and an external user added to the database show in the next answer.
    <Fact>
    Public Sub AllUserCountsComeFromTheUserTables()
        Dim before() As String = Ask("AUC5").Substring(4).Split(","c)
        Try
            fixture.Execute("INSERT INTO USERMASTER (USERID, USERNAME, DELFLAG, READONLYUSER) VALUES (@P0, @P1, @P2, @P3)", "UT0001", "reader", "1", 1)
            fixture.Execute("INSERT INTO USERMASTER (USERID, USERNAME, DELFLAG, READONLYUSER) VALUES (@P0, @P1, @P2, @P3)", "UT0002", "gone", "0", 0)
            fixture.Execute("INSERT INTO EXTERNALUSER (USERID, USERNAME, DELFLAG) VALUES (@P0, @P1, @P2)", "UT0003", "guest", "1")
            Dim servermessage = Ask("AUC5")
            Assert.Equal("AUC5", servermessage.Substring(0, 4))
            Dim strResult() As String = servermessage.Substring(4).Split(","c)
            Assert.Equal({CInt(before(0)) + 1, CInt(before(2)), CInt(before(3)) + 1, CInt(before(4)) + 1},
                         {CInt(strResult(0)), CInt(strResult(2)), CInt(strResult(3)), CInt(strResult(4))})
            Assert.Equal({"False", "0", "0", "0"}, {strResult(1), strResult(5), strResult(6), strResult(7)})
        Finally
            fixture.Execute("DELETE FROM USERMASTER WHERE USERID IN (@P0, @P1)", "UT0001", "UT0002")
            fixture.Execute("DELETE FROM EXTERNALUSER WHERE USERID = @P0", "UT0003")
        End Try
    End Sub

    ' Enterprise_Validate ("WCN5"), eForm_Validate ("WEF5"), EmailReminderJobs_Validate ("ERJ5")
    ' and USERKEYCOUNTINFO ("UKC5": key count, then blnshowbarcode after the last comma).
    <Fact>
    Public Sub LicenceQuestionsAreRefused()
        Assert.Equal("WCN5False", Ask("WCN5"))
        Assert.Equal("WEF5False,False", Ask("WEF5"))
        Assert.Equal("ERJ5False,False", Ask("ERJ5"))
        Dim servermessage = Ask("UKC5")
        Assert.False(CBool(servermessage.Split(",").Last()))
        Assert.Equal(0, CInt(servermessage.Split(",").First().Substring(4)))
    End Sub

    ' DOMAINUSER_AUTHENTICATION: "DUA5" UNAME ">" UPWD -> "DUA5" 1 (logged in) or 2 (refused).
    <Fact>
    Public Sub DomainLoginChecksTheServersUserList()
        Assert.Equal("DUA51", Ask("DUA5" & "ALICE" & ">" & "pw-alice"))
        Assert.Equal("DUA52", Ask("DUA5" & "alice" & ">" & "wrong"))
    End Sub

    ' SocketClose: "QUI5 Quit", then the client closes its socket.
    Public Sub Dispose() Implements IDisposable.Dispose
        SendMessage("QUI5" + " Quit")
        clientsocket.Close()
    End Sub
End Class
