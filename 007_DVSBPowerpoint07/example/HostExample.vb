Imports System.IO
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

''' <summary>
''' Plays PowerPoint for the add-in (the stand-ins under stubs/Office): starts PowerPoint and the add-in
''' (ThisAddIn_Startup through the VSTO runtime), opens a presentation and presses the add-in's ribbon
''' buttons: Save (into the vault folder given), Check Out (the vault's presentation given), Check In,
''' View. The import library's dialogs are answered as a user would (the folder or presentation picked,
''' OK); what each step left is printed.
''' Usage: DVSBPowerpoint07Example.exe [work folder] [vault folder, e.g. "Examples\Office"] [vault presentation, e.g. "Examples\Office\Roadmap.pptx"]
''' </summary>
Module HostExample
    Private strPick As String
    Private strFolder As String

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim strWork As String = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(Path.GetTempPath(), "DVSBPowerpoint07Example")))
        strFolder = If(args.Length > 1, args(1), "Examples\Office")
        Dim strDeck As String = If(args.Length > 2, args(2), "Examples\Office\Roadmap.pptx")
        Directory.CreateDirectory(strWork)
        AddHandler Application.Idle, AddressOf AnswerDialogs

        Dim app As New PowerPoint.Application()
        Dim addin As DVSBPowerpoint07.ThisAddIn = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBPowerpoint07.ThisAddIn)(app)
        Console.WriteLine("PowerPoint " & app.Version & ": add-in started")
        Dim file As String = Path.Combine(strWork, "Product launch.pptx")
        IO.File.WriteAllText(file, "PowerPoint sample presentation")
        app.Presentations.Open(file)
        Console.WriteLine("PowerPoint: opened " & file)

        strPick = strFolder
        Press(addin, "btnSave")
        strPick = strDeck
        Press(addin, "btnCheckout")
        IO.File.WriteAllText(app.ActivePresentation.FullName, "Roadmap 2024, revised in PowerPoint")
        Console.WriteLine("PowerPoint: " & app.ActivePresentation.Name & " edited and saved")
        Press(addin, "btnCheckin")
        Press(addin, "btnView")
        Microsoft.Office.Tools.AddInRuntime.Stop(addin)
    End Sub

    ''' <summary>Clicks the ribbon button of that name and tells what PowerPoint then holds.</summary>
    Private Sub Press(ByVal addin As DVSBPowerpoint07.ThisAddIn, ByVal strName As String)
        For Each ribbon As Microsoft.Office.Tools.Ribbon.RibbonBase In addin.Ribbons
            For Each tab As Microsoft.Office.Tools.Ribbon.RibbonTab In ribbon.Tabs
                For Each group As Microsoft.Office.Tools.Ribbon.RibbonGroup In tab.Groups
                    For Each button As Microsoft.Office.Tools.Ribbon.RibbonButton In group.Items.OfType(Of Microsoft.Office.Tools.Ribbon.RibbonButton)()
                        If button.Name <> strName Then Continue For
                        Console.WriteLine("PowerPoint: ribbon button '" & button.Label & "' pressed (enabled: " & button.Enabled & ")")
                        button.PerformClick()
                        Dim app As PowerPoint.Application = CType(DVCommon.ModMain.objApplication, PowerPoint.Application)
                        For Each deck As PowerPoint.Presentation In app.Presentations
                            Console.WriteLine("  open presentation: " & deck.FullName)
                        Next
                        ShowVault()
                    Next
                Next
            Next
        Next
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
                    AllControls(form).First(Function(c) c.Name = "tbxVersion").Text = "revised in PowerPoint"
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
