Imports System.IO
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Plays Outlook 2010 for the add-in (the stand-ins under stubs/Office): starts Outlook and the
''' add-in (ThisAddIn_Startup through the VSTO runtime) and shows its ribbons (Ribbon XML); a mail
''' with an attachment arrives and is selected, and the add-in's buttons are pressed: the main
''' window's Save Items, the mail's context menu Save Attachments, the attachment's context menu
''' Save to, and in a new mail Attach from the vault (the document given). The import library's
''' dialogs are answered as a user would (the folder or document picked, OK).
''' Usage: DVSBOutlook07Example.exe [work folder] [vault folder, e.g. "Examples\Office"] [vault document, e.g. "Examples\Office\Terms.pdf"]
''' </summary>
Module HostExample
    Private strPick As String
    Private strFolder As String

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim strWork As String = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "DVSBOutlook07Example")))
        strFolder = If(args.Length > 1, args(1), "Examples\Office")
        Dim strDocument As String = If(args.Length > 2, args(2), "Examples\Office\Terms.pdf")
        Directory.CreateDirectory(strWork)
        AddHandler Application.Idle, AddressOf AnswerDialogs

        Dim app As New Outlook.Application(Path.Combine(strWork, "OutlookStore"), "Example User", "example.user@example.com", "14.0.0.0")
        Dim addin As DVSBOutlook07.ThisAddIn = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBOutlook07.ThisAddIn)(app)
        Console.WriteLine("Outlook " & app.Version & ": add-in started")
        Dim explorer As Outlook.Explorer = app.ActiveExplorer()
        Dim ribbon As Microsoft.Office.Core.CustomUIHost = addin.CustomUI
        ribbon.Load("Microsoft.Outlook.Explorer", explorer)

        Dim mail As Outlook.MailItem = app.Deliver(NewMail(strWork, "Order 2024-17", "The order and its terms.", "order-2024-17.pdf"))
        Console.WriteLine("Outlook: mail '" & mail.Subject & "' arrived")
        explorer.AddToSelection(mail)
        Console.WriteLine("Outlook: mail selected; ribbon: " & String.Join(", ", ribbon.Controls.Select(Function(c) c.Label & If(c.Enabled, "", " (disabled)"))))

        strPick = strFolder
        Dim button As Microsoft.Office.Core.CustomUIControl = ribbon.Control("btnSaveItems")
        Console.WriteLine("Outlook: ribbon button '" & button.Label & "' pressed")
        button.Click()
        RunOpenWindows()

        Dim menu As Microsoft.Office.Core.CommandBar = app.ShowItemContextMenu()
        Dim popup As Microsoft.Office.Core.CommandBarPopup = menu.Controls.OfType(Of Microsoft.Office.Core.CommandBarPopup)().First()
        Dim entry As Microsoft.Office.Core.CommandBarControl = popup.Controls(2)
        Console.WriteLine("Outlook: context menu '" & popup.Caption & " > " & entry.Caption & "' clicked")
        app.ClickContextMenu(entry)
        RunOpenWindows()

        menu = app.ShowAttachmentContextMenu(New Outlook.AttachmentSelection(mail, mail.Attachments(1)))
        entry = menu.Controls(1)
        Console.WriteLine("Outlook: attachment context menu '" & entry.Caption & "' clicked")
        app.ClickContextMenu(entry)
        RunOpenWindows()

        Dim drafts As Outlook.MAPIFolder = app.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        Dim draft As New Outlook.MailItem(NewMail(drafts.FolderPath, "Offer", "Please find our terms attached.", Nothing), drafts)
        draft.Display()
        ribbon.Load("Microsoft.Outlook.Mail.Compose", app.ActiveInspector())
        strPick = strDocument
        button = ribbon.Control("btnAttachFiles")
        Console.WriteLine("Outlook: new mail's ribbon button '" & button.Label & "' pressed")
        button.Click()
        Console.WriteLine("Outlook: the new mail's attachments: " & String.Join(", ", draft.Attachments.Cast(Of Outlook.Attachment)().Select(Function(a) a.FileName)))
        Microsoft.Office.Tools.AddInRuntime.Stop(addin)
    End Sub

    ''' <summary>A mail as Outlook keeps it (a .msg file), with an attachment when a name is given.</summary>
    Private Function NewMail(ByVal folder As String, ByVal subject As String, ByVal body As String, ByVal attachmentName As String) As String
        Dim file As String = Path.Combine(folder, subject & ".msg")
        Using email As New MsgKit.Email(New MsgKit.Sender("sender@example.com", "A Sender"), subject)
            email.Recipients.AddTo("example.user@example.com", "Example User")
            email.BodyText = body
            email.ReceivedOn = DateTime.Now
            If attachmentName IsNot Nothing Then
                Using data As New MemoryStream(Text.Encoding.UTF8.GetBytes("%PDF-1.4 order"))
                    email.Attachments.Add(data, attachmentName)
                    email.Save(file)
                End Using
            Else
                email.Save(file)
            End If
        End Using
        Return file
    End Function

    ''' <summary>Outlook's message loop while a window the add-in left open (the import) is shown.</summary>
    Private Sub RunOpenWindows()
        Dim tmEnd As Date = Now.AddSeconds(60)
        Do While Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible) AndAlso Now < tmEnd
            Application.DoEvents()
            AnswerDialogs(Nothing, EventArgs.Empty)
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The documents of the vault folder the example saves into.</summary>
    Private Sub ShowVault()
        Dim strName As String = strFolder.Substring(strFolder.LastIndexOf("\"c) + 1)
        For Each row As DataRow In DVCommon.ModMain.objDB.cmdDataTable("SELECT FILENAME, VERSIONS FROM CONTAINER WHERE FOLDERID IN (SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERNAME = @NAME) AND FILEDELETEFLAG = 'N' ORDER BY FILENAME",
                                                                      New ArrayList From {"NAME"}, New ArrayList From {strName}).Rows
            Console.WriteLine("  in the vault: " & CStr(row("FILENAME")) & ", version " & CStr(row("VERSIONS") & ""))
        Next
    End Sub

    ''' <summary>Answers the dialog on top: the vault picker gets the path asked for, the import its folder.</summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).Reverse().Take(1).ToArray()
            If form.Tag Is "answered" Then Continue For
            form.Tag = "answered"
            Select Case form.GetType().Name
                Case "frmOpenvault"
                    Dim tree As TreeView = AllControls(form).OfType(Of TreeView)().First()
                    Dim node As TreeNode = tree.Nodes(0)
                    For Each strName As String In strPick.Split("\"c)
                        node.Expand()
                        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = strName)
                    Next
                    tree.SelectedNode = node
                    Console.WriteLine("  dialog '" & form.Text & "': " & strPick & "; OK")
                    CType(form, Openvault.frmOpenvault).btnOk.PerformClick()
                Case "frmAddFileFolder"
                    Console.WriteLine("  dialog '" & form.Text & "': " & CStr(AllControls(form).First(Function(c) c.Name = "lblCount").Text) & "; destination folder chosen, Import")
                    Dim path As DevExpress.XtraEditors.ButtonEdit = CType(AllControls(form).First(Function(c) c.Name = "cmdPath"), DevExpress.XtraEditors.ButtonEdit)
                    path.PerformClick(path.Properties.Buttons(0))
                    CType(AllControls(form).First(Function(c) c.Name = "cmdImport"), Button).PerformClick()
                    If form.Visible Then
                        Console.WriteLine("  the import did not finish: the dialog is closed")
                        form.Close()
                    End If
                    ShowVault()
                Case Else
                    Console.WriteLine("  " & form.GetType().Name & ": " & String.Join(" ", AllControls(form).Where(Function(c) TypeOf c Is Label).Select(Function(c) c.Text)) & " " & form.Text)
                    Dim button As Button = AllControls(form).OfType(Of Button)().FirstOrDefault()
                    If button IsNot Nothing Then button.PerformClick()
            End Select
        Next
    End Sub

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) New Control() {c}.Concat(AllControls(c)))
    End Function
End Module
