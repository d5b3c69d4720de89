Imports LogicNP.EZNamespaceExtensions
Imports DVNamespaceExtension

' The extension as Explorer drives it through the kit's stand-in: the root class lists the
' cabinets, a child folder is bound from its ID list, the listing leaves out what the user may
' not list; an Open dialog's OK on a file asks what to do with it.
Public Class ShellTests
    Implements IClassFixture(Of TestVault)

    Private Shared Function Names(ByVal items As IEnumerable(Of NSEItem)) As String()
        Return items.Select(Function(i) i.GetDisplayName()).Where(Function(n) n.StartsWith("T3") OrElse n.Length < 8).OrderBy(Function(n) n).ToArray()
    End Function

    Private Shared Function Letters(ByVal hostType As CommonDialogType) As NSEFolder
        Dim root As New CabinetItem()
        root.HostType = hostType
        Dim cabinet As NSEItem = root.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "T3 Cabinet")
        Dim folder As NSEFolder = root.BindToObject(cabinet.GetIDList())
        Dim child As NSEItem = folder.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "Letters")
        Return folder.BindToObject(child.GetIDList())
    End Function

    <Fact>
    Public Sub BrowsingListsTheCabinetsFoldersAndFilesTheUserMayList()
        Dim root As New CabinetItem()
        Assert.Equal({"T3 Cabinet"}, Names(root.EnumObjects(ChildrenType.Folders Or ChildrenType.Files)))
        Dim cabinet As NSEFolder = root.BindToObject(root.EnumObjects(ChildrenType.Folders).Single(Function(i) i.GetDisplayName() = "T3 Cabinet").GetIDList())
        Assert.Equal({"Letters"}, Names(cabinet.EnumObjects(ChildrenType.Folders Or ChildrenType.Files)))
        Dim folder As NSEFolder = Letters(CommonDialogType.ROfd)
        Assert.Equal({"a.txt", "b.pdf"}, Names(folder.EnumObjects(ChildrenType.Files)))
        Assert.Empty(folder.EnumObjects(ChildrenType.Folders))
    End Sub

    <Fact>
    Public Sub OpenDialogOffersNoCheckOutOfAFileSomeoneElseHasCheckedOut()
        TestVault.Sql("UPDATE CONTAINER SET CHECKOUTBY = 'UR0001', CHECKOUTFLG = 1 WHERE FILEID = 'FLT3000001'")
        DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Read)
        Dim strAsk As String = DVCommon.SharedMMF.strDVVariables.ONDBLCLICKCHECKOUTFILE
        DVCommon.SharedMMF.strDVVariables.ONDBLCLICKCHECKOUTFILE = "True"
        DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Write)
        Dim checkOutEnabled As Boolean? = Nothing
        Dim answer As EventHandler = Sub(sender, e)
                                         Dim form As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "frmCheckinViewOpt" AndAlso f.Visible)
                                         If form Is Nothing OrElse checkOutEnabled.HasValue Then Return
                                         checkOutEnabled = form.Controls.Find("btnCheckOut", True)(0).Enabled
                                         form.DialogResult = DialogResult.Cancel
                                     End Sub
        AddHandler Application.Idle, answer
        Using window As New Form()
            Try
                window.Show()
                Dim folder As NSEFolder = Letters(CommonDialogType.ROfd)
                folder.CreateViewObject(Nothing).CreateViewWindow(window)
                Dim grid As DataGridView = window.Controls.Find("gdExplorer", True).OfType(Of DataGridView)().First()
                Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.DataBoundItem, DataRowView)("FITEM").ToString = "a.txt")
                grid.CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                row.Selected = True
                folder.OnCommonDialogOKButtonClicked(New CommonDialogOKButtonClickedEventArgs("a.txt"))
            Finally
                RemoveHandler Application.Idle, answer
                DVCommon.SharedMMF.strDVVariables.ONDBLCLICKCHECKOUTFILE = strAsk
                DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Write)
            End Try
        End Using
        Assert.Equal(False, checkOutEnabled)
    End Sub
End Class
