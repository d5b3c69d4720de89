Imports System.IO
Imports Microsoft.Win32

' Starts the workflow e-mail service the way the Service Control Manager does (OnStart/OnStop)
' on the test database DVSBTEST (DB_NAME and DB_PASSWORD override the database and password),
' named in the registry as the server setup writes it, with its SMTP settings pointing at a
' local SMTP listener that keeps what the service sends.
Public Class WFEmailServiceTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")
    Shared ReadOnly Settings As String() = {"Server", "DBName", "DBUser", "DBpwd", "SMTPHOST", "SMTPPORTNO", "SMTPSENDEREMAIL", "SMTPUSERNAME"}

    Private Class ServiceControl
        Inherits WF_Email_Service.WFEmailService
        Public Sub Start()
            OnStart(New String() {})
        End Sub
        Public Sub [Stop]()
            OnStop()
        End Sub
    End Class

    Private Shared Function TestDB() As DBOperation.clsDBOperation
        Return New DBOperation.clsDBOperation("Server=127.0.0.1;Database=" & Db & ";User=SYSDBA;Password=" & Pwd)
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

    ''' <summary>Runs the service until the condition holds (at most a minute), then stops it.</summary>
    Private Shared Sub RunService(ByVal smtp As SmtpListener, ByVal done As Func(Of Boolean))
        Dim key = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim saved = Settings.Select(Function(name) key.GetValue(name)).ToArray()
        key.SetValue("Server", "127.0.0.1")
        key.SetValue("DBName", Db)
        key.SetValue("DBUser", "DVSBSA")
        key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        key.SetValue("SMTPHOST", "127.0.0.1")
        key.SetValue("SMTPPORTNO", smtp.Port.ToString)
        key.SetValue("SMTPSENDEREMAIL", "workflow@localhost")
        key.SetValue("SMTPUSERNAME", "")
        Dim service As New ServiceControl()
        Try
            service.Start()
            Dim until = Now.AddMinutes(1)
            Do Until done() OrElse Now > until
                Threading.Thread.Sleep(200)
            Loop
            service.Stop()
        Finally
            For i = 0 To Settings.Length - 1
                If saved(i) Is Nothing Then key.DeleteValue(Settings(i), False) Else key.SetValue(Settings(i), saved(i))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub StepPastItsDueDateMailsTheReminderToItsParticipant()
        Sql("DELETE FROM WFINSTANCEDDETAILS WHERE PROCESSID=95", "DELETE FROM WFINSTANCEMASTER WHERE INSTANCEID=95", "DELETE FROM WFSTEPS WHERE STEPID='ST95'",
            "DELETE FROM WFMASTER WHERE WFID=95", "DELETE FROM WFUSEROPTIONS WHERE USERID='UR0095'", "DELETE FROM USERMASTER WHERE USERID='UR0095'",
            "DELETE FROM CONTAINER WHERE FILEID='FL00000095'",
            "INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, EMAIL) VALUES ('UR0095', 'pat', 'Pat Participant', 'pat@localhost')",
            "INSERT INTO WFUSEROPTIONS (USERID, USEEMAILALERT, USENOTIFICATION, TASKOVERDUETOME, FREQUENCYTYPE) VALUES ('UR0095', 1, 0, 1, 0)",
            "INSERT INTO CONTAINER (FILEID, FILENAME, INDEXFLG) VALUES ('FL00000095', 'Lease contract.pdf', 'Y')",
            "INSERT INTO WFMASTER (WFID, WFNAME) VALUES (95, 'Contract approval')",
            "INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS) VALUES ('ST95', 95, 'Legal review', 'UR0095')",
            "INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, PROCESSID, CURRENTSTEP, DOCIDS) VALUES (95, 95, 95, 'ST95', 'FL00000095')",
            "INSERT INTO WFINSTANCEDDETAILS (PROCESSID, INSTANCEID, STEPID, PARTICIPANTS, ASSIGNEDDATE, DUEDATE, NEXTDUEDATE, DUEREMINDERNOOFTIMES) " &
            "VALUES (95, 95, 'ST95', 'UR0095', DATEADD(-3 DAY TO CURRENT_TIMESTAMP), DATEADD(-1 DAY TO CURRENT_TIMESTAMP), DATEADD(-1 DAY TO CURRENT_TIMESTAMP), 1)")
        Using smtp As New SmtpListener()
            RunService(smtp, Function() smtp.Mails.Any(Function(m) m.Recipients.Contains("pat@localhost")))
            Dim sent = smtp.Mails.Single(Function(m) m.Recipients.Contains("pat@localhost"))
            Dim mail = MsgReader.Mime.Message.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes(sent.Text)))
            Assert.Equal("Workflow task due: Contract approval - Lease contract.pdf", mail.Headers.Subject)
            Assert.Contains("Lease contract.pdf", mail.HtmlBody.GetBodyAsText())
        End Using
        ' The last of its alerts: the step is not mailed again.
        Assert.Equal(True, CBool(Scalar("SELECT USEROPTIONOVERDUESENT FROM WFINSTANCEDDETAILS WHERE PROCESSID=95")))
    End Sub

    <Fact>
    Public Sub DueStepsMoveOnOrCancelTheirRunAndThePassStillMails()
        Sql("DELETE FROM WFUSERACTIONS WHERE PROCESSID=93", "DELETE FROM WFINSTANCEDDETAILS WHERE INSTANCEID IN (92, 93, 94)", "DELETE FROM WFINSTANCEMASTER WHERE INSTANCEID IN (92, 93, 94)",
            "DELETE FROM WFSTEPTRANSITIONS WHERE TRANSID='TR93'", "DELETE FROM WFSTEPS WHERE WFID=93", "DELETE FROM WFMASTER WHERE WFID=93", "DELETE FROM USERMASTER WHERE USERID='UR0093'",
            "INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, EMAIL) VALUES ('UR0093', 'ada', 'Ada Admin', 'ada@localhost')",
            "INSERT INTO WFMASTER (WFID, WFNAME) VALUES (93, 'Invoice approval')",
            "INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, ENABLEOVERDUENOTIFICATION, OVERDUENOTIFYTO, OVERDUESUBJECT, OVERDUEMESSAGE) VALUES ('ST92', 93, 'Filing', 1, 'UR0093', 'Filing overdue', 'File it')",
            "INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, ENABLEAUTOTRANSITION, AUTOTRANSMODE, AUTOTRANSTO) VALUES ('ST93', 93, 'Review', 1, 0, 'TR93')",
            "INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS) VALUES ('ST93P', 93, 'Payment', 'UR0001')",
            "INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP) VALUES ('TR93', 'ST93', 'Approve', 'ST93P')",
            "INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, ENABLEAUTOTRANSITION, AUTOTRANSMODE) VALUES ('ST94', 93, 'Check', 1, 1)")
        ' Three runs a day past their step's due date: the filing step's overdue notice, the review
        ' moving on by itself (mode 0) and the check cancelling its run (mode 1).
        For Each n In {"92", "93", "94"}
            Sql("INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, PROCESSID, CURRENTSTEP) VALUES (" & n & ", 93, " & n & ", 'ST" & n & "')",
                "INSERT INTO WFINSTANCEDDETAILS (PROCESSID, INSTANCEID, STEPID, ASSIGNEDDATE, DUEDATE) VALUES (" & n & ", " & n & ", 'ST" & n & "', DATEADD(-3 DAY TO CURRENT_TIMESTAMP), DATEADD(-1 DAY TO CURRENT_TIMESTAMP))")
        Next
        Using smtp As New SmtpListener()
            RunService(smtp, Function() smtp.Mails.Any(Function(m) m.Recipients.Contains("ada@localhost")))
            Assert.Contains(smtp.Mails, Function(m) m.Recipients.Contains("ada@localhost"))
        End Using
        Assert.Equal("ST93P", CStr(Scalar("SELECT CURRENTSTEP FROM WFINSTANCEMASTER WHERE INSTANCEID=93")))
        Assert.Equal(True, CBool(Scalar("SELECT CANCELLED FROM WFINSTANCEMASTER WHERE INSTANCEID=94")))
    End Sub

    <Fact>
    Public Sub ExportJobWritesTheDocumentFilesToItsFolder()
        Dim folder = Path.Combine(Path.GetTempPath(), "wfexport-" & Guid.NewGuid.ToString("N"))
        Dim content = Text.Encoding.UTF8.GetBytes("Quarterly figures" & vbLf)
        Sql("DELETE FROM WFEXPORT WHERE DOCGUID='WFEXPORT-TEST'", "DELETE FROM CONTAINER WHERE FILEID='FL00000096'")
        Using objDB = TestDB()
            objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FILEDESC, OWNERID, INDEXFLG, DOCUMENT) VALUES ('FL00000096', 'figures.txt', 'Q3', 'UR0001', 'Y', @DOC)",
                                     New ArrayList From {"@DOC"}, New ArrayList From {content})
            objDB.cmdExecuteNonQuery("INSERT INTO WFEXPORT (DOCGUID, FILENAME, EXPORTLOCATION, DOCIDS) VALUES ('WFEXPORT-TEST', 'export.csv', @LOC, 'FL00000096')",
                                     New ArrayList From {"@LOC"}, New ArrayList From {folder & "♥0♥T"})
        End Using
        Using smtp As New SmtpListener()
            RunService(smtp, Function() CInt(Scalar("SELECT COUNT(*) FROM WFEXPORT WHERE DOCGUID='WFEXPORT-TEST'")) = 0)
        End Using
        Assert.Equal(content, File.ReadAllBytes(Path.Combine(folder, "figures.txt")))
        Dim csv = File.ReadAllLines(Path.Combine(folder, "figures.txt.csv"))
        Assert.Equal("filepath,name,id,description,owner,created,modified,path", csv(0))
        Assert.StartsWith("""" & folder & "\figures.txt"",""figures.txt"",""FL00000096"",""Q3""", csv(1))
    End Sub

    ' A CSV-only queue row (digit 1, no "T": the shared CSV) after a row that asked for one CSV
    ' per file writes its row into its own shared CSV.
    <Fact>
    Public Sub ExportJobCsvOnlyRowKeepsItsOwnCsvChoice()
        Dim folder = Path.Combine(Path.GetTempPath(), "wfexport-" & Guid.NewGuid.ToString("N"))
        Sql("DELETE FROM WFEXPORT WHERE DOCGUID STARTING WITH 'WFEXPORT-TEST'", "DELETE FROM CONTAINER WHERE FILEID='FL00000096'")
        Using objDB = TestDB()
            objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FILEDESC, OWNERID, INDEXFLG, DOCUMENT) VALUES ('FL00000096', 'figures.txt', 'Q3', 'UR0001', 'Y', @DOC)",
                                     New ArrayList From {"@DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Quarterly figures")})
            objDB.cmdExecuteNonQuery("INSERT INTO WFEXPORT (DOCGUID, FILENAME, EXPORTLOCATION, DOCIDS) VALUES ('WFEXPORT-TEST', 'export.csv', @LOC, 'FL00000096')",
                                     New ArrayList From {"@LOC"}, New ArrayList From {Path.Combine(folder, "files") & "♥0♥T"})
            objDB.cmdExecuteNonQuery("INSERT INTO WFEXPORT (DOCGUID, FILENAME, EXPORTLOCATION, DOCIDS) VALUES ('WFEXPORT-TEST2', 'export.csv', @LOC, 'FL00000096')",
                                     New ArrayList From {"@LOC"}, New ArrayList From {Path.Combine(folder, "csv") & "♥1♥F"})
        End Using
        Using smtp As New SmtpListener()
            RunService(smtp, Function() CInt(Scalar("SELECT COUNT(*) FROM WFEXPORT WHERE DOCGUID STARTING WITH 'WFEXPORT-TEST'")) = 0)
        End Using
        Assert.True(File.Exists(Path.Combine(folder, "files", "figures.txt.csv")))
        Assert.Equal({"export.csv"}, Directory.GetFiles(Path.Combine(folder, "csv")).Select(AddressOf Path.GetFileName))
    End Sub

    ' The document's properties follow its columns, a repeated one a value a row: every row keeps
    ' the header's columns though a property has fewer values than another, is named inside a
    ' column's name ("own" in "owner") or holds a quote.
    <Fact>
    Public Sub ExportJobCsvRowsKeepTheHeadersColumns()
        Dim folder = Path.Combine(Path.GetTempPath(), "wfexport-" & Guid.NewGuid.ToString("N"))
        Sql("DELETE FROM WFEXPORT WHERE DOCGUID='WFEXPORT-TEST'", "DELETE FROM CONTAINER WHERE FILEID='FL00000097'", "DELETE FROM FILEPROPERTIES WHERE FILEID='FL00000097'",
            "DELETE FROM PROPERTIES WHERE PROPERTYID IN ('PR970', 'PR971', 'PR972')",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME) VALUES ('PR970', 'Alias')",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME) VALUES ('PR971', 'Colour')",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME) VALUES ('PR972', 'Own')",
            "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) SELECT 'FL00000097', 'PR970', 'a' || RDB$RELATION_ID FROM RDB$RELATIONS WHERE RDB$RELATION_ID < 2",
            "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) SELECT 'FL00000097', 'PR971', 'c' || RDB$RELATION_ID FROM RDB$RELATIONS WHERE RDB$RELATION_ID < 4",
            "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FL00000097', 'PR972', 'Ann ""the boss""')")
        Using objDB = TestDB()
            objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FILEDESC, OWNERID, INDEXFLG, DOCUMENT) VALUES ('FL00000097', 'figures.txt', 'Q3', 'UR0001', 'Y', @DOC)",
                                     New ArrayList From {"@DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Quarterly figures")})
            objDB.cmdExecuteNonQuery("INSERT INTO WFEXPORT (DOCGUID, FILENAME, EXPORTLOCATION, DOCIDS) VALUES ('WFEXPORT-TEST', 'export.csv', @LOC, 'FL00000097')",
                                     New ArrayList From {"@LOC"}, New ArrayList From {folder & "♥0♥T"})
        End Using
        Using smtp As New SmtpListener()
            RunService(smtp, Function() CInt(Scalar("SELECT COUNT(*) FROM WFEXPORT WHERE DOCGUID='WFEXPORT-TEST'")) = 0)
        End Using
        Dim rows As New List(Of String())
        Using csv As New FileIO.TextFieldParser(Path.Combine(folder, "figures.txt.csv"))
            csv.SetDelimiters(",")
            Do Until csv.EndOfData
                rows.Add(csv.ReadFields())
            Loop
        End Using
        Assert.Equal("filepath,name,id,description,owner,created,modified,path,alias,colour,own", String.Join(",", rows(0)))
        Assert.Equal(5, rows.Count)
        Assert.All(rows.Skip(1), Sub(r) Assert.Equal({"Ann ""the boss"""}, r.Skip(10)))
        Assert.Equal("", rows(4)(8))
    End Sub
End Class
