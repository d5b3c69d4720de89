Imports Server_Application

' The PROFILE page's jobs on the test database DVSBTEST (DB_NAME and DB_PASSWORD override it),
' through the server manager's own forms and their handlers.
Public Class ProfilePageTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")

    Public Sub New()
        DVCommon.objDB = New DBOperation.clsSQLDBOperation("Data Source=localhost;Initial Catalog=" & Db & ";User ID=DVSBSA;Password=" & Pwd)
        DVCommon.objDB.cmdExecuteNonQuery("DELETE FROM PROPERTIES WHERE PROPERTYNAME STARTING WITH 'Test Invoice'")
    End Sub

    Private Shared Function Save(ByVal frm As frmAddProperties, ByVal strName As String) As DialogResult
        frm.Show()
        frm.txtProperty.Text = strName
        frm.txtDesc.Text = "Invoice number"
        frm.rdgprop.SelectedIndex = 1
        frm.btnSave.PerformClick()
        Return frm.DialogResult
    End Function

    <Fact>
    Public Sub NewIndexFieldIsSavedAndLoadsForEditing()
        Using frm As New frmAddProperties
            Assert.Equal(DialogResult.OK, Save(frm, "Test Invoice No"))
            Assert.Equal("Test Invoice No", frm.strPropFinal)
        End Using
        Assert.Equal("Static", CStr(DVCommon.objDB.cmdExecuteScalar("SELECT DATATYPE FROM PROPERTIES WHERE PROPERTYNAME = 'Test Invoice No'")))
        Dim strId As String = CStr(DVCommon.objDB.cmdExecuteScalar("SELECT PROPERTYID FROM PROPERTIES WHERE PROPERTYNAME = 'Test Invoice No'"))
        ' The edit dialog loads the field as saved.
        Using frm As New frmAddProperties(1, strId)
            Assert.Equal("Invoice number", frm.txtDesc.Text)
            Assert.Equal(1, frm.rdgprop.SelectedIndex)
        End Using
    End Sub
End Class
