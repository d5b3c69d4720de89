Imports Xunit

' frmStaticListEdit from the main window's Static Lists: a value added to a list property's values;
' the same value again is refused.
Public Class FormsNZ_B_StaticListEdit
    Private Shared Function Part(Of T)(ByVal ctl As Object, ByVal strName As String) As T
        Return CType(ctl.GetType.GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ctl), T)
    End Function

    <Fact>
    Public Sub ValueIsAddedOnceToTheList()
        StartClient()
        ' the next ID as SAVEPROPERTY gives it, so that the later ones stay in step
        Dim strId As String = Scalar("SELECT 'PR' || LPAD(COALESCE(MAX(CAST(SUBSTRING(PROPERTYID FROM 3) AS INTEGER)), 0) + 1, 4, '0') FROM PROPERTIES WHERE PROPERTYID SIMILAR TO 'PR[0-9]+'")
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES (@ID, @N, 'STATIC')", "ID", strId, "N", Unique("Region"))
        Exec("INSERT INTO PROPERTYVALUE (PID, PROPERTYID, PROPERTYVALUE) VALUES (1, @ID, 'North')", "ID", strId)
        ZenriMex.MainModule.objMain.tbtnStaticList.PerformClick()
        Dim frm As ZenriMex.frmStaticListEdit = Application.OpenForms.OfType(Of ZenriMex.frmStaticListEdit).Single
        Try
            Dim ctl As StaticListEditControl.ctrlStaticListEdit = frm.CtrlStaticListEdit1
            Part(Of DevExpress.XtraEditors.LookUpEdit)(ctl, "_lkpProperty").EditValue = strId
            Dim txt As DevExpress.XtraEditors.TextEdit = Part(Of DevExpress.XtraEditors.TextEdit)(ctl, "txtValue")
            Dim btnAdd As DevExpress.XtraEditors.SimpleButton = Part(Of DevExpress.XtraEditors.SimpleButton)(ctl, "_btnAdd")
            txt.Text = "South"
            btnAdd.PerformClick()
            txt.Text = "north"
            btnAdd.PerformClick()
        Finally
            frm.Close()
            frm.Dispose()
        End Try
        Assert.Single(Messages)
        Assert.Equal("North,South", Scalar("SELECT LIST(PROPERTYVALUE, ',') FROM (SELECT PROPERTYVALUE FROM PROPERTYVALUE WHERE PROPERTYID = @ID ORDER BY PROPERTYVALUE)", "ID", strId))
    End Sub
End Class
