Imports LogicNP.EZNamespaceExtensions
Imports DVNamespaceExtension

' In an Open dialog, OK on a vault file asks what to do with it (the check-in options);
' Check Out goes to DVImport (SHELLDVOPENSAVE?OPEN) and checks the file out to the logged-in user.
Public Class OpenDialogCheckOutTests
    Implements IClassFixture(Of TestVault)

    <Fact>
    Public Sub OpenDialog_CheckOut_ChecksTheFileOutToTheUser()
        TestVault.Sql("UPDATE CONTAINER SET DOCUMENT = 'dear sir' WHERE FILEID = 'FLT3000001'")
        DVImport.MainModule.Main(New String(0) {})
        DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Read)
        Dim strAsk As String = DVCommon.SharedMMF.strDVVariables.ONDBLCLICKCHECKOUTFILE
        DVCommon.SharedMMF.strDVVariables.ONDBLCLICKCHECKOUTFILE = "True"
        DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Write)
        Dim answered As Boolean = False
        Dim answer As EventHandler = Sub(sender, e)
                                         Dim form As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "frmCheckinViewOpt" AndAlso f.Visible)
                                         If form Is Nothing OrElse answered Then Return
                                         answered = True
                                         CType(form.Controls.Find("btnCheckOut", True)(0), Button).PerformClick()
                                     End Sub
        AddHandler Application.Idle, answer
        Using window As New Form()
            Try
                window.Show()
                Dim root As New CabinetItem()
                root.HostType = CommonDialogType.ROfd
                Dim cabinet As NSEFolder = root.BindToObject(root.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "T3 Cabinet").GetIDList())
                Dim folder As NSEFolder = cabinet.BindToObject(cabinet.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "Letters").GetIDList())
                folder.CreateViewObject(Nothing).CreateViewWindow(window)
                Dim grid As DataGridView = window.Controls.Find("gdExplorer", True).OfType(Of DataGridView)().First()
                Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.DataBoundItem, DataRowView)("FITEM").ToString = "a.txt")
                grid.CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                row.Selected = True
                folder.OnCommonDialogOKButtonClicked(New CommonDialogOKButtonClickedEventArgs("a.txt"))
                ' the check-out's open request runs on a thread of its own, which clears Dowait when it ends
                ' (left running, it is aborted by the assembly's unload and its error box stops the run)
                Dim dowait As Reflection.FieldInfo = GetType(CabinetItem).Assembly.GetType("DVNamespaceExtension.Module1").GetField("Dowait")
                Dim until As Date = Date.Now.AddSeconds(20)
                While CBool(dowait.GetValue(Nothing)) AndAlso Date.Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
            Finally
                RemoveHandler Application.Idle, answer
                DVCommon.SharedMMF.strDVVariables.ONDBLCLICKCHECKOUTFILE = strAsk
                DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Write)
            End Try
        End Using
        Assert.True(answered)
        Dim file As DataRow = DVCommon.ModMain.objDB.cmdDataTable("SELECT CHECKOUTFLG, CHECKOUTBY FROM CONTAINER WHERE FILEID = 'FLT3000001'").Rows(0)
        Assert.True(CBool(file("CHECKOUTFLG")))
        Assert.Equal(TestVault.User, CStr(file("CHECKOUTBY")).Trim())
        ' in the user's check-out folder (the setting, as the check-out left it)
        Assert.Equal("dear sir", IO.File.ReadAllText(CStr(DVCommon.ModMain.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)) & "T3 Cabinet\Letters\a.txt"))
    End Sub
End Class
