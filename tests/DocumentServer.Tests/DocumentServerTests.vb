Imports System.Net.Sockets
Imports System.Text
Imports FirebirdSql.Data.FirebirdClient
Imports Xunit

' The document server stand-in answering the desktop client's socket calls. Every request and
' reply here follows 018_ZenriMex/src/clsClientSocket.vb (the lines are quoted); the same calls
' made through clsClientSocket itself come with issue 19 (the client start), once 018 builds.
Public Class DocumentServerTests
    Implements IClassFixture(Of DocumentServerTests.Running), IDisposable

    ' The stand-in on a free loopback port, pointed at a test database holding two named users
    ' (one of them deleted), one read-only user and one external user.
    Public Class Running
        Implements IDisposable
        Public ReadOnly Settings As New Global.DocumentServer.ServerSettings()
        Public ReadOnly Server As Global.DocumentServer.DocumentServer
        Public ReadOnly Port As Integer

        Public Sub New()
            Settings.Port = 0
            Settings.SQLInstanceName = "localhost"
            Settings.DBName = IO.Path.Combine(IO.Path.GetTempPath(), "docserver-tests.fdb")
            Settings.DBUser = "SYSDBA"
            Settings.DBPassword = TestDatabasePassword()
            Settings.DBpwd = "c3RvcmVkLWZvcm0="
            Settings.AD = "True"
            Settings.DomainUsers("alice") = "pw-alice"
            FbConnection.CreateDatabase(Settings.ConnectionString, True)
            Using connection As New FbConnection(Settings.ConnectionString)
                connection.Open()
                For Each statement In {"CREATE TABLE USERMASTER (USERID VARCHAR(10), DELFLAG CHAR(1), READONLYUSER SMALLINT)",
                                 "CREATE TABLE EXTERNALUSER (USERID VARCHAR(10), DELFLAG CHAR(1))",
                                 "INSERT INTO USERMASTER VALUES ('UR0001', '1', 0)", "INSERT INTO USERMASTER VALUES ('UR0002', '1', 0)",
                                 "INSERT INTO USERMASTER VALUES ('UR0003', '0', 0)", "INSERT INTO USERMASTER VALUES ('UR0004', '1', 1)",
                                 "INSERT INTO EXTERNALUSER VALUES ('EX0001', '1')"}
                    Using command As New FbCommand(statement, connection)
                        command.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Server = New Global.DocumentServer.DocumentServer(Settings)
            Port = Server.Start()
        End Sub

        Private Shared Function TestDatabasePassword() As String
            For Each line In IO.File.ReadAllLines("/etc/firebird/3.0/SYSDBA.password")
                If line.StartsWith("ISC_PASSWORD=") Then Return line.Substring(13).Trim(""""c)
            Next
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Stop()
            FbConnection.ClearAllPools()
            FbConnection.DropDatabase(Settings.ConnectionString)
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
        Assert.Equal({fixture.Settings.DBName, "localhost", "c3RvcmVkLWZvcm0=", "True"}, strUserInfo)
    End Sub

    ' GETALLUSERCOUNTS: "AUC5" -> "AUC5" and the fields FrmDVnewuser reads: (1) licensed,
    ' (2) named, (3) read-only, (4) external users, (5)-(7) licence keys.
    <Fact>
    Public Sub AllUserCountsComeFromTheUserTables()
        Dim servermessage = Ask("AUC5")
        Assert.Equal("AUC5", servermessage.Substring(0, 4))
        Dim strResult() As String = servermessage.Substring(4).Split(","c)
        Assert.Equal({"3", "False", "2", "1", "1", "0", "0", "0"}, strResult)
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
