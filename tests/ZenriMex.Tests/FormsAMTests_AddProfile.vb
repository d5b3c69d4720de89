Imports Xunit

' frmAddProfile with frmPropFlnmMapping: a profile, its indexes and the file name they make.
Public Class FormsAMTests_AddProfile
    <Fact>
    Public Sub SaveKeepsTheIndexesInOrderAndTheFileNameMapping()
        Start()
        MainWindow()
        Dim strProfile As String = Unique("Invoice")
        Dim ids As New List(Of String)
        For Each strIndex In {Unique("Invoice No"), Unique("Supplier")}
            ids.Add(ZenriMex.MainModule.objDB.storeProcedureScalar("SAVEPROPERTY", New ArrayList From {"PROPERTYID", "PROPERTYNAME", "PROPERTYDESC", "DATATYPE"},
                                                                   New ArrayList From {"", strIndex, "", "Text"}, Nothing, Nothing, Nothing, Nothing).ToString)
        Next
        Using frm As New ZenriMex.frmAddProfile(CShort(0))
            frm.Show()
            frm.txtProfile.Text = strProfile
            For Each id As String In ids
                frm.gvAvailProp.FocusedRowHandle = frm.gvAvailProp.LocateByValue("PROPERTYID", id)
                frm.cmdAdd.PerformClick()
            Next
            OnDialog("frmPropFlnmMapping") = Sub(f)
                                                 Dim m As ZenriMex.frmPropFlnmMapping = CType(f, ZenriMex.frmPropFlnmMapping)
                                                 m.txtFormat.Text = m.lstFields.Items(1).ToString & "_" & m.lstFields.Items(0).ToString & "_<<YYYY>>"
                                                 m.cmdApply.PerformClick()
                                                 m.cmdClose.PerformClick()
                                             End Sub
            frm.btnprofmap.PerformClick()
            frm.cmdSave.PerformClick()
        End Using
        Dim strID As String = Scalar("SELECT PROFILEID FROM PROFILE WHERE PROFILENAME = @N", "N", strProfile)
        Assert.Equal(ids(0) & "," & ids(1), Scalar("SELECT LIST(PROPERTYID, ',') FROM (SELECT PROPERTYID FROM PROFILEPROPERTIES WHERE PROFILEID = @ID ORDER BY SEQUENCE)", "ID", strID))
        Assert.Equal(ids(1) & "_" & ids(0) & "_<<YYYY>>", Scalar("SELECT FORMAT FROM PROFILEPROPMAPPING WHERE PROFILEID = @ID AND MAPPEDTO = 'FLNAME'", "ID", strID))
    End Sub
End Class
