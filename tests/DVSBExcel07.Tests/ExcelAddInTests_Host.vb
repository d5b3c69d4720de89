Imports System.IO
Imports Microsoft.Win32
Imports Excel = Microsoft.Office.Interop.Excel

' The Excel add-in (005) started by the Office stand-in (Excel 16) on DVSBTEST (DB_NAME;
' DB_PASSWORD, default masterkey), as the host example does: the seeded administrator UR0001 is
' logged in (HKCU Software\Melranex\DVSB, LIn), a process named dvClient (a copy of sleep) stands
' for the running client, check-outs go to the work folder. The vault folder "Excel05 Files\Sheets"
' holds "Budget.xlsx". Excel and the add-in are started once, as VSTO loads an add-in once per
' process; each test makes Excel the host the add-ins' shared module talks to again.
Partial Public Class ExcelAddInTests
    Implements IDisposable

    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DVSBExcel07.Tests")
    ReadOnly client As Process
    Shared app As Excel.Application
    Shared addin As DVSBExcel07.ThisAddIn
    Dim strPick As String

    Public Sub New()
        If addin Is Nothing AndAlso Directory.Exists(Work) Then Directory.Delete(Work, True)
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
        For Each strSql As String In {"DELETE FROM FILEVERSION WHERE FILEID STARTING WITH 'FLX5'", "DELETE FROM CONTAINER WHERE FOLDERID STARTING WITH 'FDX5'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDX5'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDX5000001', 'Excel05 Files', NULL, 'UR0001', 'N')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDX5000002', 'Sheets', 'FDX5000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLX5000001', 'Budget.xlsx', 'FDX5000002', 'UR0001', 14, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Budget of 2024")})
        Dim exe As String = Path.Combine(Work, "dvClient")
        If Not File.Exists(exe) Then File.Copy("/bin/sleep", exe)
        client = Process.Start(exe, "600")
        ' The add-ins look for the client by process name, which the new process has only once it runs the copy.
        For i As Integer = 1 To 100
            If Process.GetProcessesByName("dvClient").Any(Function(p) p.Id = client.Id) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        If addin Is Nothing Then
            app = New Excel.Application()
            addin = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBExcel07.ThisAddIn)(app)
        End If
        DVCommon.ModMain.objApplication = app
        DVCommon.ModMain.appVersion = 16
        AddHandler Application.Idle, AddressOf AnswerDialogs
    End Sub

    ''' <summary>Presses the add-in's ribbon button of that name (its Click, as Excel raises it).</summary>
    Private Shared Sub Press(ByVal strName As String)
        Dim button As Microsoft.Office.Tools.Ribbon.RibbonButton = addin.Ribbons.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonBase)() _
            .SelectMany(Function(r) r.Tabs.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonTab)()) _
            .SelectMany(Function(t) t.Groups.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonGroup)()) _
            .SelectMany(Function(g) g.Items.OfType(Of Microsoft.Office.Tools.Ribbon.RibbonButton)()).First(Function(b) b.Name = strName)
        button.PerformClick()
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
                    AllControls(form).First(Function(c) c.Name = "tbxVersion").Text = "revised in Excel"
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
        For Each wb As Excel.Workbook In app.Workbooks.Cast(Of Excel.Workbook)().ToArray()
            DVCommon.ModMain.ArrCheckOutDocument.Remove(wb.FullName)
            wb.Close(False)
        Next
        If Not client.HasExited Then client.Kill()
    End Sub
End Class
