Imports System.IO
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' Plays Word for the add-in (the stand-ins under stubs/Office): starts Word and the add-in
''' (ThisAddIn_Startup through the VSTO runtime), shows its ribbon (Ribbon XML), opens a document and
''' presses the add-in's ribbon buttons: Save (into the vault folder given), Check Out (the vault's document given; its task pane opens), Check In,
''' View. The import library's dialogs are answered as a user would (the folder or document picked,
''' OK); what each step left is printed.
''' Usage: DVSBWord07Example.exe [work folder] [vault folder, e.g. "Examples\Office"] [vault document, e.g. "Examples\Office\Contract.docx"]
''' </summary>
Module HostExample
    Private strPick As String
    Private strFolder As String
    Private ribbon As Microsoft.Office.Core.CustomUIHost

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim strWork As String = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "DVSBWord07Example")))
        strFolder = If(args.Length > 1, args(1), "Examples\Office")
        Dim strDocument As String = If(args.Length > 2, args(2), "Examples\Office\Contract.docx")
        Directory.CreateDirectory(strWork)
        AddHandler Application.Idle, AddressOf AnswerDialogs

        Dim app As New Word.Application()
        Dim addin As DVSBWord07.ThisAddIn = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBWord07.ThisAddIn)(app)
        Console.WriteLine("Word " & app.Version & ": add-in started")
        ribbon = addin.CustomUI
        ribbon.Load("Microsoft.Word.Document")
        Console.WriteLine("Word: ribbon shown: " & String.Join(", ", ribbon.Controls.Select(Function(c) c.Label)))
        Dim file As String = Path.Combine(strWork, "Meeting notes.docx")
        IO.File.WriteAllText(file, "Word sample document")
        app.Documents.Open(file)
        Console.WriteLine("Word: opened " & file)

        strPick = strFolder
        Press("btnSave")
        strPick = strDocument
        Press("btnCheckout")
        IO.File.WriteAllText(app.ActiveDocument.FullName, "Contract 2024, revised in Word")
        Console.WriteLine("Word: " & app.ActiveDocument.Name & " edited and saved; window " & app.ActiveDocument.ActiveWindow.Caption & If(addin.dvPanel IsNot Nothing, ", task pane: version " & addin.dvPanel.version, ""))
        Press("btnCheckin")
        Press("btnView")
        Microsoft.Office.Tools.AddInRuntime.Stop(addin)
    End Sub

    ''' <summary>Clicks the ribbon's control of that id and tells what Word then holds.</summary>
    Private Sub Press(ByVal strId As String)
        Dim control As Microsoft.Office.Core.CustomUIControl = ribbon.Control(strId)
        Console.WriteLine("Word: ribbon button '" & control.Label & "' pressed (enabled: " & control.Enabled & ")")
        control.Click()
        Dim app As Word.Application = CType(DVCommon.ModMain.objApplication, Word.Application)
        For Each doc As Word.Document In app.Documents
            Console.WriteLine("  open document: " & doc.FullName)
        Next
        ShowVault()
    End Sub

    ''' <summary>The documents of the vault folder the example saves into: name, version, checked out.</summary>
    Private Sub ShowVault()
        Dim strName As String = strFolder.Substring(strFolder.LastIndexOf("\"c) + 1)
        For Each row As DataRow In DVCommon.ModMain.objDB.cmdDataTable("SELECT FILENAME, VERSIONS, CHECKOUTFLG FROM CONTAINER WHERE FOLDERID IN (SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERNAME = @NAME) AND FILEDELETEFLAG = 'N' ORDER BY FILENAME",
                                                                      New ArrayList From {"NAME"}, New ArrayList From {strName}).Rows
            Console.WriteLine("  in the vault: " & CStr(row("FILENAME")) & ", version " & CStr(row("VERSIONS") & "") & If(CBool(row("CHECKOUTFLG")), ", checked out", ""))
        Next
    End Sub

    ''' <summary>Answers the dialog on top: the vault picker gets the path asked for, the others OK.</summary>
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
                    Console.WriteLine("  dialog '" & form.Text & "': destination folder chosen, Import")
                    Dim path As DevExpress.XtraEditors.ButtonEdit = CType(AllControls(form).First(Function(c) c.Name = "cmdPath"), DevExpress.XtraEditors.ButtonEdit)
                    path.PerformClick(path.Properties.Buttons(0))
                    Click(form, "cmdImport")
                    If form.Visible Then
                        Console.WriteLine("  the import did not finish: the dialog is closed")
                        form.Close()
                    End If
                Case "frmCheckin_new"
                    Console.WriteLine("  dialog '" & form.Text & "': as a new version, OK")
                    CType(AllControls(form).First(Function(c) c.Name = "chkNewVersion"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    AllControls(form).First(Function(c) c.Name = "tbxVersion").Text = "revised in Word"
                    Click(form, "btnOk")
                Case "frmCheckoutAddins"
                    Console.WriteLine("  dialog '" & form.Text & "': OK")
                    Click(form, "cmdOk")
                Case Else
                    Console.WriteLine("  " & form.GetType().Name & ": " & String.Join(" ", AllControls(form).Where(Function(c) TypeOf c Is Label).Select(Function(c) c.Text)) & " " & form.Text)
                    Dim button As Button = AllControls(form).OfType(Of Button)().FirstOrDefault()
                    If button IsNot Nothing Then button.PerformClick()
            End Select
        Next
    End Sub

    Private Sub Click(ByVal form As Form, ByVal strName As String)
        CType(AllControls(form).First(Function(c) c.Name = strName), Button).PerformClick()
    End Sub

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) New Control() {c}.Concat(AllControls(c)))
    End Function
End Module
