Imports System.IO
Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel
Imports Outlook = Microsoft.Office.Interop.Outlook

' The COM add-in 016 in the Office stand-ins (stubs/Office), connected and driven as its host does.
' 016 names its database (ZenriMex, SYSDBA, password DB_PASSWORD, default masterkey); the tests add
' their own vault folder and rule there and take them away again. Dialogs are answered as a user
' would: Yes/OK, and the vault picker gets the test folder.
Public Class DalviNorTests
    Implements IDisposable
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DalviNorTests")
    Shared ReadOnly Key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
    Private dialogs As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Work, "client"))
        Key.SetValue("Server", "localhost")
        Key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        Key.SetValue("UserId", "UR0001")
        Key.SetValue("AppPath", Path.Combine(Work, "client") & "/")
        Key.SetValue("LIn", "True")
        Key.SetValue("ShowOpenDV", "0")
        ' The desktop client the add-in starts: records how it was started.
        File.WriteAllText(Path.Combine(Work, "client", "dvClient.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Path.Combine(Work, "client", "started.txt") & """" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(Work, "client", "dvClient.exe") & """").WaitForExit()
        Dim settings As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex", "ZenriMex.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(settings))
        File.WriteAllText(settings, "<settings><checkoutpath>" & Work & "\Checkout\</checkoutpath></settings>")
        Sql("UPDATE OR INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, FOLDERDELETEFLAG) VALUES ('FDTS000001', 'Tests016', NULL, 'N') MATCHING (FOLDERID)",
            "UPDATE OR INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, FOLDERDELETEFLAG) VALUES ('FDTS000002', 'Mail', 'FDTS000001', 'N') MATCHING (FOLDERID)")
        AddHandler Application.Idle, AddressOf AnswerDialogs
    End Sub

    ''' <summary>The user of this test stops answering (each test has its own list of dialogs).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.Idle, AddressOf AnswerDialogs
    End Sub

    Private Shared Sub Sql(ByVal ParamArray statements() As String)
        Using db As New DBOperation.clsDBOperation("Server=localhost;Database=ZenriMex;User=SYSDBA;Password=" & Pwd)
            For Each s As String In statements
                db.cmdExecuteNonQuery(s)
            Next
        End Using
    End Sub

    Private Shared Function Connect(ByVal app As Object) As DalviNor.Connect
        Dim addin As New DalviNor.Connect()
        Dim custom As Array = New Object() {}
        addin.OnConnection(app, Extensibility.ext_ConnectMode.ext_cm_Startup, addin, custom)
        addin.OnStartupComplete(custom)
        Return addin
    End Function

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not form.Visible OrElse form.Tag Is "answered" Then Continue For
            form.Tag = "answered"
            dialogs.Add(form.GetType().Name)
            If TypeOf form Is Openvault.frmOpenvault Then
                Dim tree As TreeView = form.Controls.OfType(Of TreeView)().First()
                tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Tests016").Nodes(0)
            End If
            Dim buttons = form.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is Button, {c}, c.Controls.Cast(Of Control)())).OfType(Of Button)()
            Dim button As Button = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
            If button IsNot Nothing Then button.PerformClick()
        Next
    End Sub

    ' The user logs in to the client a moment later (LIn turns True).
    Private Shared Function LogInSoon() As Threading.Thread
        Dim login As New Threading.Thread(Sub()
                                              Threading.Thread.Sleep(1500)
                                              Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("LIn", "True")
                                          End Sub)
        login.Start()
        Return login
    End Function

    Private Shared Function NewMail(ByVal subject As String, ByVal attachment As String) As String
        Dim file As String = Path.Combine(Work, subject & ".msg")
        Using email As New MsgKit.Email(New MsgKit.Sender("billing@example.com", "Billing"), subject)
            email.Recipients.AddTo("rule.tester@example.com", "Rule Tester")
            email.BodyText = "Text of " & subject
            email.ReceivedOn = DateTime.Now
            Using data As New MemoryStream(Text.Encoding.UTF8.GetBytes("attached " & attachment))
                email.Attachments.Add(data, attachment)
                email.Save(file)
            End Using
        End Using
        Return file
    End Function

    ' The File menu's "Save to" button saves the active workbook into the check-out
    ' folder under the vault folder picked (where the client files it from).
    <Fact>
    Public Sub SaveButton_SavesTheWorkbookUnderThePickedVaultFolder()
        Dim file As String = Path.Combine(Work, "Budget.xlsx")
        IO.File.WriteAllText(file, "budget figures")
        Dim app As New Excel.Application()
        Dim wb As Excel.Workbook = app.Workbooks.Open(file)
        Connect(app)
        app.CommandBars("File").FindControl(Tag:="ZenriMex_Office").Execute()
        Dim saved As String = Path.Combine(Work, "Checkout", "ZenriMex", "Tests016", "Mail", "Budget.xlsx")
        Assert.Equal(saved, wb.FullName.Replace("\", "/"))
        Assert.Equal("budget figures", IO.File.ReadAllText(saved))
        Assert.Contains("frmOpenvault", dialogs)
    End Sub

    ' With no client answering, the add-in asks, starts the client with "A" and waits
    ' until the user has logged in (LIn) before it goes on.
    <Fact>
    Public Sub SaveButton_StartsTheClientAndWaitsForTheLogin()
        Dim started As String = Path.Combine(Work, "client", "started.txt")
        If IO.File.Exists(started) Then IO.File.Delete(started)
        Key.SetValue("LIn", "False")
        Dim login As Threading.Thread = LogInSoon()
        Dim file As String = Path.Combine(Work, "Plan.xlsx")
        IO.File.WriteAllText(file, "plan")
        Dim app As New Excel.Application()
        Dim wb As Excel.Workbook = app.Workbooks.Open(file)
        Connect(app)
        app.CommandBars("File").FindControl(Tag:="ZenriMex_Office").Execute()
        login.Join()
        Assert.Equal("A", IO.File.ReadAllText(started).Trim())
        Assert.EndsWith(Path.Combine("Tests016", "Mail", "Plan.xlsx"), wb.FullName.Replace("\", "/"))
    End Sub

    ' A mail arriving (NewMail) is run through the user's rules; one whose subject holds
    ' the rule's text is saved with its attachments for the client to file into the rule's folder,
    ' and the newest mail filed is remembered for the next run. Another mail is left alone.
    <Fact>
    Public Sub NewMail_MatchingARule_IsSavedForFilingWithItsAttachments()
        Sql("DELETE FROM RULECON WHERE RULEID = 9016", "DELETE FROM RULEACTION WHERE RULEID = 9016", "DELETE FROM OUTLOOKUSERMASTER WHERE USERNAME = 'Rule Tester'",
            "UPDATE OR INSERT INTO RULEMASTER (RULEID, RULENAME, ANDOR, I_O, RULESTATUS, DVUSERID, OLUSERNAME) VALUES (9016, 'Bills', '0', 0, 1, 'UR0001', 'Rule Tester') MATCHING (RULEID)",
            "INSERT INTO RULECON (RULEID, CONDITION, VALU) VALUES (9016, 'Subject', 'bill')",
            "INSERT INTO RULEACTION (RULEID, MAILPATH, ATTPATH, MENABLE, AENABLE) VALUES (9016, 'FDTS000001\FDTS000002', 'FDTS000001\FDTS000002', '1', '1')")
        Dim store As String = Path.Combine(Work, "Store")
        If Directory.Exists(store) Then Directory.Delete(store, True)
        Dim app As New Outlook.Application(store, "Rule Tester", "rule.tester@example.com")
        Connect(app)
        Dim tempRoot As String = Nothing
        app.Deliver(NewMail("Your Bill for March", "march.pdf"))
        For Each dir As String In Directory.GetDirectories(Path.GetTempPath())
            If Directory.Exists(Path.Combine(dir, "OLMail")) Then tempRoot = dir
        Next
        Dim mails() As String = Directory.GetFiles(Path.Combine(tempRoot, "OLMail"))
        Assert.Single(mails)
        Assert.StartsWith("Your Bill for March-", Path.GetFileName(mails(0)))
        Assert.Equal("attached march.pdf", IO.File.ReadAllText(Directory.GetFiles(Path.Combine(tempRoot, "OLAttachement"), "march-*.pdf").Single()))
        Using db As New DBOperation.clsDBOperation("Server=localhost;Database=ZenriMex;User=SYSDBA;Password=" & Pwd)
            Assert.EndsWith("Your Bill for March.msg", CStr(db.cmdExecuteScalar("SELECT OLMAXENTRYID FROM OUTLOOKUSERMASTER WHERE USERNAME = 'Rule Tester'")))
        End Using

        Directory.Delete(Path.Combine(tempRoot, "OLMail"), True)
        app.Deliver(NewMail("Lunch on Friday", "menu.pdf"))
        Assert.False(Directory.Exists(Path.Combine(tempRoot, "OLMail")))
        Sql("DELETE FROM RULECON WHERE RULEID = 9016", "DELETE FROM RULEACTION WHERE RULEID = 9016", "DELETE FROM RULEMASTER WHERE RULEID = 9016",
            "DELETE FROM OUTLOOKUSERMASTER WHERE USERNAME = 'Rule Tester'")
    End Sub

    ' The next rule number with the database out of reach: the failure reaches the caller after a
    ' few attempts instead of the query being tried again without end.
    <Fact>
    Public Sub NextRuleNumber_DatabaseOutOfReach_FailsInsteadOfHanging()
        Dim main As Type = GetType(DalviNor.Connect).Assembly.GetType("DalviNor.Main")
        main.GetField("objDBOperation").SetValue(Nothing, New DBOperation.clsDBOperation("Server=localhost;Database=NoSuchDatabase;User=SYSDBA;Password=" & Pwd))
        Dim ask As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() main.GetMethod("getMax").Invoke(Nothing, Nothing))
        Assert.Same(ask, Threading.Tasks.Task.WhenAny(ask, Threading.Tasks.Task.Delay(30000)).Result)
        Assert.True(ask.IsFaulted)
    End Sub

    ' Save Items on the selected mail checks for the client (user32 through stubs/User32:
    ' no client window here, so it is started with "A"), opens the vault picker and saves the mail
    ' as a file for the client to file, then hands it over.
    <Fact>
    Public Sub SaveItems_SavesTheSelectedMailForFiling()
        Dim store As String = Path.Combine(Work, "Store")
        If Directory.Exists(store) Then Directory.Delete(store, True)
        If IO.File.Exists(Path.Combine(Work, "client", "started.txt")) Then IO.File.Delete(Path.Combine(Work, "client", "started.txt"))
        Dim app As New Outlook.Application(store, "Rule Tester", "rule.tester@example.com")
        Connect(app)
        Dim mail As Outlook.MailItem = app.Deliver(NewMail("Minutes of May", "minutes.pdf"))
        app.ActiveExplorer().AddToSelection(mail)
        Dim menu As Microsoft.Office.Core.CommandBarPopup = app.ActiveExplorer().CommandBars.FindControl(Id:=30002)
        CType(menu.Controls("ZenriMex"), Microsoft.Office.Core.CommandBarPopup).Controls.Cast(Of Microsoft.Office.Core.CommandBarControl)().First(Function(c) c.Caption = "Save &Items").Execute()
        Assert.Contains("frmOpenvault", dialogs)
        Assert.Equal("A", IO.File.ReadAllText(Path.Combine(Work, "client", "started.txt")).Trim())
        Dim saved As String = Directory.GetDirectories(Path.GetTempPath()).Select(Function(d) Path.Combine(d, "outlook", "Minutes of May.msg")).Single(AddressOf IO.File.Exists)
        Assert.True(New FileInfo(saved).Length > 0)
    End Sub

    ' Save Items on two selected mails with the same subject saves both, the second under a
    ' numbered name.
    <Fact>
    Public Sub SaveItems_TwoMailsWithTheSameSubject_AreBothSaved()
        Dim store As String = Path.Combine(Work, "Store")
        If Directory.Exists(store) Then Directory.Delete(store, True)
        Dim app As New Outlook.Application(store, "Rule Tester", "rule.tester@example.com")
        Connect(app)
        app.ActiveExplorer().AddToSelection(app.Deliver(NewMail("Weekly report", "week1.pdf")))
        app.ActiveExplorer().AddToSelection(app.Deliver(NewMail("Weekly report", "week2.pdf")))
        Dim menu As Microsoft.Office.Core.CommandBarPopup = app.ActiveExplorer().CommandBars.FindControl(Id:=30002)
        CType(menu.Controls("ZenriMex"), Microsoft.Office.Core.CommandBarPopup).Controls.Cast(Of Microsoft.Office.Core.CommandBarControl)().First(Function(c) c.Caption = "Save &Items").Execute()
        Dim folder As String = Directory.GetDirectories(Path.GetTempPath()).Select(Function(d) Path.Combine(d, "outlook")).Single(Function(d) IO.File.Exists(Path.Combine(d, "Weekly report.msg")))
        Assert.True(IO.File.Exists(Path.Combine(folder, "Weekly report2.msg")))
    End Sub

    ' Outlook's options, opened with the add-in connected, show the add-in's page; each of
    ' its boxes saves its own setting at once (Prompt ticked: ShowOpenDV "1", which the add-in reads
    ' as "ask before starting the client"), and the page opened again shows what was saved.
    <Fact>
    Public Sub OptionsPage_SavesEachBoxToItsOwnSetting()
        Dim addinKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\outlook\Addins\ZenriMex_Addins.Connect")
        addinKey.SetValue("LoadBehavior", 0)
        Dim store As String = Path.Combine(Work, "Store")
        If Directory.Exists(store) Then Directory.Delete(store, True)
        Dim app As New Outlook.Application(store, "Rule Tester", "rule.tester@example.com")
        Connect(app)
        Dim box As Func(Of Form, String, CheckBox) = Function(options, name) options.Controls.OfType(Of TabControl)().Single().TabPages.Cast(Of TabPage)().Single(Function(t) t.Text = "ZenriMex").Controls(0).Controls.OfType(Of CheckBox)().First(Function(c) c.Name = name)
        Using options As Form = app.ShowOptions()
            Dim chkShowOpen As CheckBox = box(options, "chkShowOpen")
            Dim chkOutlook As CheckBox = box(options, "chkOutlook")
            Assert.False(chkShowOpen.Checked)
            Assert.False(chkOutlook.Checked)
            chkShowOpen.Checked = True
            Assert.Equal("1", Key.GetValue("ShowOpenDV"))
            Assert.Equal(0, addinKey.GetValue("LoadBehavior"))
            chkShowOpen.Checked = False
            Assert.Equal("0", Key.GetValue("ShowOpenDV"))
            chkShowOpen.Checked = True
            chkOutlook.Checked = True
            Assert.Equal(3, addinKey.GetValue("LoadBehavior"))
        End Using
        Using options As Form = app.ShowOptions()
            Assert.True(box(options, "chkShowOpen").Checked)
            Assert.True(box(options, "chkOutlook").Checked)
        End Using
    End Sub

    ' The client running but nobody logged in: the add-in asks, the user agrees and logs in, and
    ' the login check (the first step of a rule's silent save) says the user is logged in.
    <Fact>
    Public Sub LoginAskedFor_UserLogsIn_TheLoginCheckSaysSo()
        Key.SetValue("LIn", "False")
        Dim login As Threading.Thread = LogInSoon()
        Dim check As Reflection.MethodInfo = GetType(DalviNor.Connect).GetMethod("IsLoggedIn", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.True(CBool(check.Invoke(New DalviNor.Connect(), {True})))
        login.Join()
        Assert.Contains("frmMsgBox", dialogs)
    End Sub

    ' The login wait's countdown starts at the 30 seconds it tells the user.
    <Fact>
    Public Sub LoginWait_CountsDownFrom30Seconds()
        Using frm As New DalviNor.frmMsgBox()
            frm.loginYes = True
            frm.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton)().First(Function(b) b.Name = "cmdYes").PerformClick()
            Assert.Equal("30", frm.Controls.OfType(Of Label)().First(Function(l) l.Name = "lblSeconds").Text)
        End Using
    End Sub
End Class
