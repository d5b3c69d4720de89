Imports Xunit

' frmCOISettings (Report Settings of the conflict-of-interest check): the organisation, grouping index, path
' choice and logo kept in the server setting COIRPTSETTINGS and shown again; no organisation, no save.
Public Class FormsAMTests_B_COISettings
    <Fact>
    Public Sub SettingsAreKeptAndShownAgainAndNeedAnOrganisation()
        Start()
        Dim strIndex As String = Unique("Client No")
        Dim strId As String = ZenriMex.MainModule.objDB.storeProcedureScalar("SAVEPROPERTY", New ArrayList From {"PROPERTYID", "PROPERTYNAME", "PROPERTYDESC", "DATATYPE"},
                                                                            New ArrayList From {"", strIndex, "", "Text"}, Nothing, Nothing, Nothing, Nothing).ToString
        Dim strOrg As String = Unique("Cole & Partners")
        Using frm As New ZenriMex.frmCOISettings
            frm.Show()
            frm.txtOrgName.Text = "  "
            frm.cmdSave.PerformClick()
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.Equal({"Please enter organization name."}, Messages.ToArray)
            frm.txtOrgName.Text = strOrg
            frm.lkpGroupIndex.EditValue = strId
            frm.chkIncludePath.Checked = True
            frm.picLogo.Image = New Drawing.Bitmap(40, 20)
            frm.cmdSave.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Contains(strIndex, Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = 'COIRPTSETTINGS'"))
        Using frm As New ZenriMex.frmCOISettings
            frm.Show()
            Assert.Equal(strOrg, frm.txtOrgName.Text)
            Assert.Equal(strId, CStr(frm.lkpGroupIndex.EditValue))
            Assert.True(frm.chkIncludePath.Checked)
            Assert.Equal(New Drawing.Size(40, 20), frm.picLogo.Image.Size)
        End Using
    End Sub
End Class
