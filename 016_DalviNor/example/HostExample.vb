Imports System.IO
Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Plays the Office host of the COM add-in (the stand-ins under stubs/Office): for Excel, Word and
''' PowerPoint it opens a document, connects the add-in and presses its File-menu "Save to" button;
''' for Outlook it connects the add-in, lets a mail arrive (NewMail), selects it and presses "Save
''' Items" and "Save Attachments", opens it and presses the inspector's "Save Item", sends a draft
''' (ItemSend); then it opens Outlook's options and clicks the two boxes of the add-in's page. The dialogs the
''' add-in opens are answered as a user would (Yes, OK, the vault folder given on the command line).
''' Usage: DalviNorExample.exe [work folder] [vault folder, e.g. "Examples\Office"]
''' </summary>
Module HostExample
    Private strVaultFolder As String

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim strWork As String = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "DalviNorExample")))
        strVaultFolder = If(args.Length > 1, args(1), "Examples\Office")
        Directory.CreateDirectory(strWork)
        AddHandler Application.Idle, AddressOf AnswerDialogs

        For Each host As String In New String() {"Excel", "Word", "PowerPoint"}
            Dim app As Object = Nothing
            Dim doc As Object = Nothing
            Dim file As String = Path.Combine(strWork, "Report of " & host & If(host = "Excel", ".xlsx", If(host = "Word", ".docx", ".pptx")))
            IO.File.WriteAllText(file, host & " sample document")
            Select Case host
                Case "Excel"
                    app = New Excel.Application() : doc = app.Workbooks.Open(file)
                Case "Word"
                    app = New Word.Application() : doc = app.Documents.Open(file)
                Case "PowerPoint"
                    app = New PowerPoint.Application() : doc = app.Presentations.Open(file)
            End Select
            Dim addin As Extensibility.IDTExtensibility2 = Connect(app)
            Dim button As Microsoft.Office.Core.CommandBarControl = app.CommandBars("File").FindControl(Tag:="ZenriMex_Office")
            Console.WriteLine(host & ": File menu button '" & button.Caption & "' pressed")
            button.Execute()
            Console.WriteLine(host & ": the document is now " & doc.FullName)
            Disconnect(addin)
        Next

        Dim store As String = Path.Combine(strWork, "OutlookStore")
        Dim outApp As New Outlook.Application(store, "Example User", "example.user@example.com")
        Dim olAddin As Extensibility.IDTExtensibility2 = Connect(outApp)
        Dim mail As Outlook.MailItem = outApp.Deliver(NewMail(strWork, "Invoice 4711", "Please find the invoice attached.", "invoice-4711.pdf"))
        Console.WriteLine("Outlook: mail '" & mail.Subject & "' arrived (NewMail)")
        Dim explorer As Outlook.Explorer = outApp.ActiveExplorer()
        explorer.AddToSelection(mail)
        Dim menu As Microsoft.Office.Core.CommandBarPopup = explorer.CommandBars.FindControl(Id:=30002)
        Dim popup As Microsoft.Office.Core.CommandBarPopup = menu.Controls("ZenriMex")
        For Each button As Microsoft.Office.Core.CommandBarControl In popup.Controls
            Console.WriteLine("Outlook: '" & button.Caption & "' pressed (enabled: " & button.Enabled & ")")
            button.Execute()
        Next
        mail.Display()
        Dim inspectorButton As Microsoft.Office.Core.CommandBarControl = outApp.ActiveInspector().CommandBars.FindControl(Tag:="ZenriMex_Inspector_Save_Mail")
        Console.WriteLine("Outlook: inspector '" & inspectorButton.Caption & "' pressed")
        inspectorButton.Execute()
        Dim draftsFolder As String = outApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts).FolderPath
        Dim draft As New Outlook.MailItem(NewMail(draftsFolder, "Quote 17", "Our quote.", Nothing), outApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts))
        draft.Send()
        Console.WriteLine("Outlook: draft '" & draft.Subject & "' sent (ItemSend), now " & draft.EntryID)
        For Each dir As String In Directory.GetDirectories(Path.GetTempPath())
            For Each folder As String In New String() {"OLMail", "OLAttachement", "outlook"}
                If Directory.Exists(Path.Combine(dir, folder)) Then
                    For Each f As String In Directory.GetFiles(Path.Combine(dir, folder))
                        Console.WriteLine("Outlook: handed to the client: " & f)
                    Next
                End If
            Next
        Next

        Dim options As Form = outApp.ShowOptions()
        Dim tab As TabPage = options.Controls.OfType(Of TabControl)().First().TabPages.Cast(Of TabPage)().First(Function(t) t.Text = "ZenriMex")
        Console.WriteLine("Outlook: Options opened, page '" & tab.Text & "' of the add-in")
        For Each box As CheckBox In tab.Controls(0).Controls.OfType(Of CheckBox)()
            box.Checked = Not box.Checked
            Console.WriteLine("Options page: '" & box.Text.Trim() & "' " & If(box.Checked, "checked", "cleared"))
        Next
        Console.WriteLine("Options page: LoadBehavior = " & Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ZenriMex_Addins.Connect").GetValue("LoadBehavior") &
                          ", ShowOpenDV = " & Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("ShowOpenDV"))
        options.AcceptButton.PerformClick()
        Disconnect(olAddin)
    End Sub

    ''' <summary>What the host does on loading a COM add-in: make it by its ProgId, connect, start-up complete.</summary>
    Private Function Connect(ByVal app As Object) As Extensibility.IDTExtensibility2
        Dim addin As Extensibility.IDTExtensibility2 = New DalviNor.Connect()
        Dim custom As Array = New Object() {}
        addin.OnConnection(app, Extensibility.ext_ConnectMode.ext_cm_Startup, addin, custom)
        addin.OnStartupComplete(custom)
        Return addin
    End Function

    Private Sub Disconnect(ByVal addin As Extensibility.IDTExtensibility2)
        Dim custom As Array = New Object() {}
        addin.OnBeginShutdown(custom)
        addin.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub

    ''' <summary>A mail as a .msg file in the folder (as a mail server would hand it over), optionally with an attachment.</summary>
    Private Function NewMail(ByVal folder As String, ByVal subject As String, ByVal body As String, ByVal attachmentName As String) As String
        Dim file As String = Path.Combine(folder, subject & ".msg")
        Using email As New MsgKit.Email(New MsgKit.Sender("sender@example.com", "A Sender"), subject)
            email.Recipients.AddTo("example.user@example.com", "Example User")
            email.BodyText = body
            email.ReceivedOn = DateTime.Now
            If attachmentName IsNot Nothing Then
                Using data As New MemoryStream(Text.Encoding.UTF8.GetBytes("%PDF-1.4 sample"))
                    email.Attachments.Add(data, attachmentName)
                    email.Save(file)
                End Using
            Else
                email.Save(file)
            End If
        End Using
        Return file
    End Function

    ''' <summary>The user: answers the add-in's dialogs (Yes/OK; the vault picker gets the example's folder).</summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not form.Visible OrElse form.Tag Is "answered" Then Continue For
            form.Tag = "answered"
            If TypeOf form Is Openvault.frmOpenvault Then
                Dim tree As TreeView = form.Controls.OfType(Of TreeView)().First()
                Dim nodes As TreeNodeCollection = tree.Nodes(0).Nodes
                For Each part As String In strVaultFolder.Split("\"c)
                    Dim node As TreeNode = nodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text = part)
                    If node Is Nothing Then Exit For
                    tree.SelectedNode = node
                    nodes = node.Nodes
                Next
                Console.WriteLine("  vault picker: " & If(tree.SelectedNode Is Nothing, "no folder", tree.SelectedNode.FullPath) & ", OK")
            Else
                Console.WriteLine("  dialog '" & form.Text & "': " & String.Join(" ", form.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
            End If
            Dim button As Button = form.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is Button, {c}, c.Controls.Cast(Of Control)())).OfType(Of Button)().
                FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
            If button IsNot Nothing Then button.PerformClick()
        Next
    End Sub
End Module
