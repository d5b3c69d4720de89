Imports DevExpress.XtraEditors
Imports Xunit

' frmIndexRelations (a profile's index relation, kept in the external lookups table the profile dialog hands
' it): a new relation saved, then modified; a property depending on itself refused.
Public Class FormsAMTests_B_IndexRelations
    Private Shared Function Open(ByVal dtExternal As DataTable, ByVal opMode As ZenriMex.frmIndexRelations.Mode, ByVal strId As String) As ZenriMex.frmIndexRelations
        Dim dtProp As New DataTable
        dtProp.Columns.Add("PROPERTYID")
        dtProp.Columns.Add("PROPERTYNAME")
        For Each p In {("PR001", "Client"), ("PR002", "Matter"), ("PR003", "Partner")}
            dtProp.Rows.Add(p.Item1, p.Item2)
        Next
        Dim frm As New ZenriMex.frmIndexRelations("PF001", dtProp, New DataTable, opMode, strId, dtExternal)
        frm.Show()
        Return frm
    End Function

    Private Shared Sub Choose(ByVal frm As ZenriMex.frmIndexRelations, ByVal strProperty As String, ByVal strDependsOn As String)
        FieldOf(Of LookUpEdit)(frm.objIndexRelations, "lkpProperty").EditValue = strProperty
        FieldOf(Of LookUpEdit)(frm.objIndexRelations, "lkpDependsOn").EditValue = strDependsOn
        FieldOf(Of SimpleButton)(frm.objIndexRelations, "_btnSave").PerformClick()
    End Sub

    <Fact>
    Public Sub ARelationIsSavedAndModifiedAndNeedsTwoProperties()
        Start()
        Dim dtExternal As New DataTable
        For Each c As String In {"ID", "PROFILEID", "PROPERTYIDS", "DEPENDENTON", "QUERY"}
            dtExternal.Columns.Add(c)
        Next
        dtExternal.Columns.Add("INDEXRELATION", GetType(Boolean))
        Using frm = Open(dtExternal, ZenriMex.frmIndexRelations.Mode.Create, "")
            Choose(frm, "PR002", "PR002")
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.Single(Messages)
            Assert.Equal(0, dtExternal.Rows.Count)
            Choose(frm, "PR002", "PR001")
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim dr As DataRow = dtExternal.Rows.Cast(Of DataRow).Single
        Assert.Equal({"PF001", "PR002", "PR001"}, {dr("PROFILEID"), dr("PROPERTYIDS"), dr("DEPENDENTON")})
        Assert.Contains("FP2.PROPERTYID='PR002' AND F.PROFID='PF001'", CStr(dr("QUERY")))
        Using frm = Open(dtExternal, ZenriMex.frmIndexRelations.Mode.Modify, CStr(dr("ID")))
            Assert.Equal("PR002", CStr(FieldOf(Of LookUpEdit)(frm.objIndexRelations, "lkpProperty").EditValue))
            Choose(frm, "PR002", "PR003")
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal({"PR002", "PR003"}, {CStr(dtExternal.Rows.Cast(Of DataRow).Single()("PROPERTYIDS")), CStr(dtExternal.Rows(0)("DEPENDENTON"))})
    End Sub
End Class
