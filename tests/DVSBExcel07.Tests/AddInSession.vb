Imports System.IO
Imports Microsoft.Win32

' Shared by the Office add-in tests (linked into each project; Outlook's answer their own dialogs): what the client's
' installer and a logged-in client leave on DVSBTEST (DB_NAME; DB_PASSWORD, default masterkey) - the
' seeded administrator UR0001 logged in (HKCU Software\Melranex\DVSB, LIn), check-outs in the
' user's check-out folder -, a process named dvClient (a copy of sleep) standing for the running client, and a user
' answering the import library's dialogs while a test runs.
Friend Class AddInSession
    Implements IDisposable

    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    ReadOnly client As Process
    ReadOnly strVersionNote As String
    ''' <summary>What the vault picker gets: folders and document name with "\" between.</summary>
    Public Pick As String

    ''' <summary>The registry values and the work folder.</summary>
    Friend Shared Sub Prepare(ByVal strWork As String)
        Directory.CreateDirectory(strWork)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
        key.SetValue("SQLInstanceName", "localhost")
        key.SetValue("DBName", If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST"))
        key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        key.SetValue("SYSLG", "UR0001")
        key.SetValue("LIn", "True")
        DVImport.MainModule.Main(New String(0) {})
    End Sub

    ''' <summary>Prepares strWork, starts the client's placeholder and answers dialogs; a check-in gets strVersionNote.</summary>
    Public Sub New(ByVal strWork As String, ByVal strVersionNote As String)
        Me.strVersionNote = strVersionNote
        Prepare(strWork)
        client = StartClient(strWork)
        AddHandler Application.Idle, AddressOf AnswerDialogs
    End Sub

    ''' <summary>The running client's placeholder: a copy of sleep named dvClient in strWork.</summary>
    Friend Shared Function StartClient(ByVal strWork As String) As Process
        Dim exe As String = Path.Combine(strWork, "dvClient")
        If Not File.Exists(exe) Then File.Copy("/bin/sleep", exe)
        Dim client As Process = Process.Start(exe, "600")
        ' The add-ins look for the client by process name, which the new process has only once it runs the copy.
        For i As Integer = 1 To 100
            If Process.GetProcessesByName("dvClient").Any(Function(p) p.Id = client.Id) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return client
    End Function

    ''' <summary>
    ''' Answers the import library's dialog on top as a user would: the vault picker gets Pick and OK;
    ''' the import dialog gets its destination through the picker and Import; the check-in dialog a new
    ''' version and OK; the check-out question OK.
    ''' </summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Tag Is Nothing).Reverse().Take(1).ToArray()
            form.Tag = "answered"
            Select Case form.GetType().Name
                Case "frmOpenvault"
                    Dim tree As TreeView = AllControls(form).OfType(Of TreeView)().First()
                    Dim node As TreeNode = tree.Nodes(0)
                    For Each strName As String In Pick.Split("\"c)
                        node.Expand()
                        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = strName)
                    Next
                    tree.SelectedNode = node
                    CType(form, Openvault.frmOpenvault).btnOk.PerformClick()
                Case "frmAddFileFolder"
                    Dim path As DevExpress.XtraEditors.ButtonEdit = CType(AllControls(form).First(Function(c) c.Name = "cmdPath"), DevExpress.XtraEditors.ButtonEdit)
                    path.PerformClick(path.Properties.Buttons(0))
                    Click(form, "cmdImport")
                    If form.Visible Then form.Close()
                Case "frmCheckin_new"
                    CType(AllControls(form).First(Function(c) c.Name = "chkNewVersion"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    AllControls(form).First(Function(c) c.Name = "tbxVersion").Text = strVersionNote
                    Click(form, "btnOk")
                Case "frmCheckoutAddins"
                    Click(form, "cmdOk")
            End Select
        Next
    End Sub

    Private Shared Sub Click(ByVal form As Form, ByVal strName As String)
        CType(AllControls(form).First(Function(c) c.Name = strName), Button).PerformClick()
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) New Control() {c}.Concat(AllControls(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.Idle, AddressOf AnswerDialogs
        If Not client.HasExited Then client.Kill()
    End Sub
End Class
