Imports System.IO
Imports Microsoft.Win32
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' Word (the Office stand-in, Word 16) with the Word add-in (008) started and its ribbon (Ribbon
''' XML) shown, once for the tests, as VSTO loads an add-in once per process; Word closing stops
''' the add-in (its idle timer and task panes go).
''' </summary>
Public Class WordHost
    Implements IDisposable

    Public ReadOnly App As New Word.Application()
    Public ReadOnly AddIn As DVSBWord07.ThisAddIn

    Public Sub New()
        If Directory.Exists(WordAddInTests.Work) Then Directory.Delete(WordAddInTests.Work, True)
        WordAddInTests.Prepare()
        AddIn = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBWord07.ThisAddIn)(App)
        AddIn.CustomUI.Load("Microsoft.Word.Document")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Microsoft.Office.Tools.AddInRuntime.Stop(AddIn)
    End Sub
End Class

' The Word add-in on DVSBTEST (DB_NAME; DB_PASSWORD, default masterkey), as the host example runs
' it: the seeded administrator UR0001 is logged in (HKCU Software\Melranex\DVSB, LIn), a process
' named dvClient (a copy of sleep) stands for the running client, check-outs go to the work
' folder. The vault folder "Word08 Files\Letters" holds "Contract.docx". Each test makes Word the
' host the add-ins' shared module talks to again.
Partial Public Class WordAddInTests
    Implements IClassFixture(Of WordHost), IDisposable

    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Friend Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DVSBWord07.Tests")
    ReadOnly client As Process
    ReadOnly app As Word.Application
    ReadOnly addin As DVSBWord07.ThisAddIn
    Dim strPick As String

    ''' <summary>What the client's installer and a logged-in client leave: the registry values, the user's folders.</summary>
    Friend Shared Sub Prepare()
        Directory.CreateDirectory(Work)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
        key.SetValue("SQLInstanceName", "localhost")
        key.SetValue("DBName", If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST"))
        key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        key.SetValue("SYSLG", "UR0001")
        key.SetValue("LIn", "True")
        DVImport.MainModule.Main(New String(0) {})
        DVCommon.ModMain.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH, Path.Combine(Work, "Checkout") & Path.DirectorySeparatorChar)
        DVCommon.ModMain.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.UP_DefaultAutosavedir, Work & Path.DirectorySeparatorChar)
    End Sub

    Public Sub New(ByVal host As WordHost)
        app = host.App
        addin = host.AddIn
        Prepare()
        For Each strSql As String In {"DELETE FROM FILEVERSION WHERE FILEID STARTING WITH 'FLW8'", "DELETE FROM CONTAINER WHERE FOLDERID STARTING WITH 'FDW8'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDW8'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDW8000001', 'Word08 Files', NULL, 'UR0001', 'N')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDW8000002', 'Letters', 'FDW8000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLW8000001', 'Contract.docx', 'FDW8000002', 'UR0001', 13, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Contract 2024")})
        Dim exe As String = Path.Combine(Work, "dvClient")
        If Not File.Exists(exe) Then File.Copy("/bin/sleep", exe)
        client = Process.Start(exe, "600")
        ' The add-ins look for the client by process name, which the new process has only once it runs the copy.
        For i As Integer = 1 To 100
            If Process.GetProcessesByName("dvClient").Any(Function(p) p.Id = client.Id) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        DVCommon.ModMain.objApplication = app
        DVCommon.ModMain.appVersion = 16
        AddHandler Application.Idle, AddressOf AnswerDialogs
    End Sub

    ''' <summary>Presses the add-in's ribbon control of that id (its onAction, as Word calls it).</summary>
    Private Sub Press(ByVal strId As String)
        addin.CustomUI.Control(strId).Click()
    End Sub

    ''' <summary>
    ''' Answers the import library's dialog on top as a user would: the vault picker gets strPick
    ''' (folders and document name with "\" between) and OK; the import dialog gets its destination
    ''' through the picker and Import; the check-in dialog a new version and OK; the check-out
    ''' question OK.
    ''' </summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Tag Is Nothing).Reverse().Take(1).ToArray()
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
                    CType(form, Openvault.frmOpenvault).btnOk.PerformClick()
                Case "frmAddFileFolder"
                    Dim path As DevExpress.XtraEditors.ButtonEdit = CType(AllControls(form).First(Function(c) c.Name = "cmdPath"), DevExpress.XtraEditors.ButtonEdit)
                    path.PerformClick(path.Properties.Buttons(0))
                    Click(form, "cmdImport")
                    If form.Visible Then form.Close()
                Case "frmCheckin_new"
                    CType(AllControls(form).First(Function(c) c.Name = "chkNewVersion"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    AllControls(form).First(Function(c) c.Name = "tbxVersion").Text = "revised in Word"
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
        For Each doc As Word.Document In app.Documents.Cast(Of Word.Document)().ToArray()
            DVCommon.ModMain.ArrCheckOutDocument.Remove(doc.FullName)
            doc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
        Next
        If Not client.HasExited Then client.Kill()
    End Sub
End Class
