Imports Server_Application

' The PROFILE page's jobs on the test database, through the server manager's own forms and their handlers.
Public Class ProfilePageTests
    Implements IDisposable

    Private ReadOnly frm As frmServer

    Public Sub New()
        Connect()
        Exec("DELETE FROM PROPERTIES WHERE PROPERTYNAME STARTING WITH 'Test Invoice'")
        Exec("DELETE FROM FILEPROPERTIES WHERE FILEID = 'FLT0000001'")
        Exec("DELETE FROM CONTAINER WHERE FILEID = 'FLT0000001'")
        Exec("DELETE FROM PROFILEPROPERTIES WHERE PROFILEID = 'PFT001'")
        Exec("DELETE FROM PROFILE WHERE PROFILEID IN ('PFT001', 'PF0001')")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PF0001', 'General')")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFT001', 'Test Contracts')")
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, PROFID, FILEDELETEFLAG) VALUES ('FLT0000001', 'contract.pdf', 'FDT0000001', 'PFT001', 'N')")
        frm = New frmServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
    End Sub

    Private Shared Function Save(ByVal dlg As frmAddProperties, ByVal strName As String) As DialogResult
        dlg.Show()
        dlg.txtProperty.Text = strName
        dlg.txtDesc.Text = "Invoice number"
        dlg.rdgprop.SelectedIndex = 1
        dlg.btnSave.PerformClick()
        Return dlg.DialogResult
    End Function

    <Fact>
    Public Sub NewIndexFieldIsSavedAndLoadsForEditing()
        Using dlg As New frmAddProperties
            Assert.Equal(DialogResult.OK, Save(dlg, "Test Invoice No"))
            Assert.Equal("Test Invoice No", dlg.strPropFinal)
        End Using
        Assert.Equal("Static", Scalar("SELECT DATATYPE FROM PROPERTIES WHERE PROPERTYNAME = 'Test Invoice No'"))
        Dim strId As String = Scalar("SELECT PROPERTYID FROM PROPERTIES WHERE PROPERTYNAME = 'Test Invoice No'")
        ' The edit dialog loads the field as saved.
        Using dlg As New frmAddProperties(1, strId)
            Assert.Equal("Invoice number", dlg.txtDesc.Text)
            Assert.Equal(1, dlg.rdgprop.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub UnusedIndexFieldIsDeleted()
        Using dlg As New frmAddProperties
            Save(dlg, "Test Invoice Date")
        End Using
        Invoke(frm, "FillProperties")
        frm.gvProperty.FocusedRowHandle = frm.gvProperty.LocateByValue("PROPERTYNAME", "Test Invoice Date")
        frm.gvProperty.SelectRow(frm.gvProperty.FocusedRowHandle)
        Answering(Sub() Invoke(frm, "cmdDelProp_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM PROPERTIES WHERE PROPERTYNAME = 'Test Invoice Date'"))
    End Sub

    <Fact>
    Public Sub ProfileInUseIsDeletedAndItsDocumentsGoToTheBuiltInProfile()
        Invoke(frm, "FillProfile")
        frm.gvProfile.FocusedRowHandle = frm.gvProfile.LocateByValue("PROFILEID", "PFT001")
        frm.gvProfile.SelectRow(frm.gvProfile.FocusedRowHandle)
        Dim shown = Answering(Sub() Invoke(frm, "cmdDeleteProf_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Single(shown)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM PROFILE WHERE PROFILEID = 'PFT001'"))
        Assert.Equal("PF0001", Scalar("SELECT PROFID FROM CONTAINER WHERE FILEID = 'FLT0000001'").Trim)
    End Sub

    <Fact>
    Public Sub ProfileDocumentsAreExportedAsCsv()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.Export")
        IO.Directory.CreateDirectory(strDir)
        Invoke(frm, "FillProfile", frm.cmbProfile)
        frm.cmbProfile.SelectedIndex = frm.cmbProfile.Properties.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString = "Test Contracts")
        Assert.Equal(1, frm.gvExport.RowCount)
        frm.cmbExportType.SelectedIndex = 0
        frm.FBDRepLocation.SelectedPath = strDir
        Answering(Sub() Invoke(frm, "btnExportTo_Click", Nothing, EventArgs.Empty), DialogResult.OK)
        Assert.Contains(IO.Path.Combine(strDir, "FDT0000001"), IO.File.ReadAllText(IO.Path.Combine(strDir, "Export_Test Contracts.csv")).Replace("\", IO.Path.DirectorySeparatorChar))
    End Sub
End Class
