Imports Microsoft.Win32

' The import library's start and the vault picker as the add-ins' requests open it, on the test
' database DVSBTEST that db/setup.sh creates (password DB_PASSWORD, default masterkey; DB_NAME picks
' another database). The client's registry values are what a logged-in client leaves (SYSLG: the
' seeded administrator UR0001). A cabinet "Import10 Cabinet" holds the folder "Reports" with a
' spreadsheet and a Word document.
Public Class OpenvaultTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")

    Public Sub New()
        Key.SetValue("SQLInstanceName", "localhost")
        Key.SetValue("DBName", If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST"))
        Key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
        Key.SetValue("SYSLG", "UR0001")
        MainModule.Main(New String(0) {})
        For Each strSql As String In {"DELETE FROM CONTAINER WHERE FILEID LIKE 'FLI10%'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID LIKE 'FDI10%'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG, SECURITYID) VALUES ('FDI1000001', 'Import10 Cabinet', NULL, 'UR0001', 'N', 'SE00000000')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDI1000002', 'Reports', 'FDI1000001', 'UR0001', 'N')",
                                      "INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, SECURITYID, FILEDELETEFLAG) VALUES ('FLI1000001', 'Budget.xlsx', 'FDI1000002', 'UR0002', 'SEI1000001', 'N')",
                                      "INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG) VALUES ('FLI1000002', 'Letter.doc', 'FDI1000002', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
    End Sub

    ''' <summary>Shows the picker as its callers do; act plays the user once it is on screen.</summary>
    Private Shared Function Pick(ByVal dlg As Openvault.frmOpenvault, ByVal act As Action(Of TreeView), Optional ByVal blnOk As Boolean = True) As DialogResult
        Dim done As Boolean = False
        Dim onIdle As EventHandler = Sub(s, e)
                                         If done OrElse Not dlg.Visible Then Return
                                         done = True
                                         act(dlg.Controls.OfType(Of TreeView)().First())
                                         If blnOk Then dlg.btnOk.PerformClick()
                                     End Sub
        AddHandler Application.Idle, onIdle
        Try
            Return dlg.ShowDialog()
        Finally
            RemoveHandler Application.Idle, onIdle
        End Try
    End Function

    Private Shared Function Reports(ByVal tree As TreeView) As TreeNode
        Return tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Import10 Cabinet").Nodes(0)
    End Function

    ' A check-out from Excel (ADCO) picks a spreadsheet; documents of other
    ' types are not offered. The picker gives the chosen file's id path, name path and name.
    <Fact>
    Public Sub Picker_ForAnOfficeCheckout_ReturnsTheChosenSpreadsheet()
        Dim offered As List(Of String) = Nothing
        Using dlg As New Openvault.frmOpenvault(DVCommon.ModMain.strUserId, "ADDINSVIEW", "", False, "*.xlsx, *.xls")
            Dim result As DialogResult = Pick(dlg, Sub(tree)
                                                        offered = Reports(tree).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
                                                        tree.SelectedNode = Reports(tree).Nodes(0)
                                                    End Sub)
            Assert.Equal(DialogResult.OK, result)
            Assert.Equal({"Budget.xlsx"}, offered)
            Assert.Equal("\FDI1000001\FDI1000002\FLI1000001", dlg.arrIDPath(0))
            Assert.Equal("ZenriMex\Import10 Cabinet\Reports\Budget.xlsx", dlg.arrNamePath(0))
            Assert.Equal("Budget.xlsx", dlg.strFileName)
            Assert.Equal("UR0002", dlg.OwnerID)
            Assert.Equal("SEI1000001", dlg.SecurityID)
        End Using
    End Sub

    ' In ADDINSVIEW only a document may be chosen: OK on a folder keeps the picker open.
    <Fact>
    Public Sub Picker_ForAnOfficeCheckout_RefusesAFolder()
        Using dlg As New Openvault.frmOpenvault(DVCommon.ModMain.strUserId, "ADDINSVIEW", "", False, "*.xlsx")
            Dim blnStillOpen As Boolean
            Dim closer As EventHandler = Sub(s, e)
                                             For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                 If f IsNot dlg AndAlso f.Visible Then f.Close()
                                             Next
                                         End Sub
            AddHandler Application.Idle, closer
            Dim result As DialogResult = Pick(dlg, Sub(tree)
                                                        tree.SelectedNode = Reports(tree)
                                                        dlg.btnOk.PerformClick()
                                                        blnStillOpen = dlg.Visible AndAlso dlg.DialogResult = DialogResult.None
                                                        dlg.Close()
                                                    End Sub, False)
            RemoveHandler Application.Idle, closer
            Assert.True(blnStillOpen)
            Assert.Equal(0, dlg.arrIDPath.Count)
        End Using
    End Sub

    ' The drop folder's picker (SCAN) asks the host, the import library (no
    ' client window in its process), for a new cabinet and a new folder in it, which the client's
    ' cabinet wizard and new-folder dialog make; the picker reads the vault again and gives the new
    ' folder as the place to file into.
    <Fact>
    Public Sub Picker_NewCabinetAndFolder_MadeByTheClientsDialogs()
        Dim strCabinet As String = "Import10 " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim answered As New HashSet(Of Form)
        Dim answer As EventHandler = Sub(s, e)
                                         For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso (TypeOf x Is ZenriMex.frmNewfolder OrElse TypeOf x Is ZenriMex.frmCabinetWizard)).ToArray()
                                             If Not answered.Add(f) Then Continue For
                                             f.Controls.Find("txtName", True)(0).Text = If(TypeOf f Is ZenriMex.frmNewfolder, "Scans", strCabinet)
                                             CType(f.Controls.Find(If(TypeOf f Is ZenriMex.frmNewfolder, "cmdSave", "cmdFinish"), True)(0), Button).PerformClick()
                                         Next
                                     End Sub
        AddHandler Application.Idle, answer
        Using dlg As New Openvault.frmOpenvault(DVCommon.ModMain.strUserId, "SCAN", "", False, "*.msg")
            AddHandler dlg.NewCabinetFolder, AddressOf MainModule.NewCabinetFolder
            Dim result As DialogResult = Pick(dlg, Sub(tree)
                                                        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "New cabinet").PerformClick()
                                                        tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = strCabinet)
                                                        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "New folder").PerformClick()
                                                        tree.SelectedNode = tree.SelectedNode.Nodes(0)
                                                    End Sub)
            RemoveHandler Application.Idle, answer
            Assert.Equal(DialogResult.OK, result)
            Assert.Equal("ZenriMex\" & strCabinet & "\Scans", dlg.arrNamePath(0))
        End Using
    End Sub

    ' A drop message naming a folder that is not the shell extension's drop folder, the picker
    ' cancelled: the folder's files stay where they are.
    <Fact>
    Public Sub DropMessage_PickerCancelled_LeavesAFolderOutsideTheDropFolder()
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Import10 " & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(strFolder)
        IO.File.WriteAllText(IO.Path.Combine(strFolder, "notes.txt"), "keep")
        Dim cancel As EventHandler = Sub(s, e)
                                         For Each f As Openvault.frmOpenvault In Application.OpenForms.OfType(Of Openvault.frmOpenvault)().Where(Function(x) x.Visible).ToArray()
                                             f.CancelButton.PerformClick()
                                         Next
                                     End Sub
        AddHandler Application.Idle, cancel
        Try
            Call New clsIPC().MessageParse("SHELLDVDROP?" & strFolder)
        Finally
            RemoveHandler Application.Idle, cancel
        End Try
        Assert.True(IO.File.Exists(IO.Path.Combine(strFolder, "notes.txt")))
        IO.Directory.Delete(strFolder, True)
    End Sub

    ' The library's start: the client's database and logged-in user once, the same session on the
    ' next call; another user logging in gets that user's settings.
    <Fact>
    Public Sub Main_OpensTheSessionOnceAndFollowsTheLoggedInUser()
        Dim db As DBOperation.clsDBOperation = DVCommon.ModMain.objDB
        Dim settings As Object = DVCommon.ModMain.objUserDefaults
        Assert.True(db.blnConOpen)
        Assert.Equal("UR0001", DVCommon.ModMain.strUserId)
        MainModule.Main(New String(0) {})
        Assert.Same(db, DVCommon.ModMain.objDB)
        Assert.Same(settings, DVCommon.ModMain.objUserDefaults)
        Key.SetValue("SYSLG", "UR0002")
        MainModule.Main(New String(0) {})
        Assert.Same(db, DVCommon.ModMain.objDB)
        Assert.Equal("UR0002", DVCommon.ModMain.strUserId)
        Assert.NotSame(settings, DVCommon.ModMain.objUserDefaults)
    End Sub
End Class
