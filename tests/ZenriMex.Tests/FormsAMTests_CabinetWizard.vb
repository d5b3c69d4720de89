Imports Xunit

' frmCabinetWizard: a new cabinet with its security, audit settings and sections.
Public Class FormsAMTests_CabinetWizard
    <Fact>
    Public Sub FinishMakesTheCabinetWithItsSectionAndTheCreatorsRights()
        Start()
        MainWindow()
        Dim strName As String = Unique("Invoices")
        OnDialog("frmSection") = Sub(f)
                                     Dim dlg As ZenriMex.frmSection = CType(f, ZenriMex.frmSection)
                                     dlg.txtSection.Text = "2024"
                                     dlg.btnAddSection.PerformClick()
                                 End Sub
        Using frm As New ZenriMex.frmCabinetWizard
            frm.Show()
            frm.txtName.Text = strName
            frm.tabbctrlNew.SelectedTabPage = frm.tabbctrlNew.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).First(Function(p) p.Contains(frm.cmdAddSection))
            frm.cmdAddSection.PerformClick()
            frm.cmdFinish.PerformClick()
        End Using
        Dim strID As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERNAME = @N AND FOLDERHEADER IS NULL", "N", strName)
        Assert.NotEqual("", strID)
        Assert.Equal("YYYYYYYYYYYY", Scalar("SELECT S.URIGHTS FROM SECURITY S JOIN FOLDERSTRUCTURE F ON F.SECURITYID = S.SECURITYID WHERE F.FOLDERID = @ID AND S.USERID = 'UR0001'", "ID", strID))
        Assert.Equal("2024", Scalar("SELECT SECTIONNAME FROM SECTION WHERE FOLDERID = @ID", "ID", strID))
        Assert.Equal("AT00000000", Scalar("SELECT AUDITID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", "ID", strID))
    End Sub

    <Fact>
    Public Sub NameOfAnotherCabinetIsRefused()
        Start()
        MainWindow()
        Dim strName As String = Unique("Contracts")
        NewCabinet(strName)
        Using frm As New ZenriMex.frmCabinetWizard
            frm.Show()
            frm.txtName.Text = strName.ToLowerInvariant
            frm.cmdFinish.PerformClick()
        End Using
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) = @N", "N", strName.ToUpperInvariant))
        Assert.Single(Messages)
    End Sub
End Class
