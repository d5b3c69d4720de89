Imports Xunit

' frmCabinetWizard: a new cabinet from the main window's New > Cabinet with its security,
' audit settings and a section; another cabinet's name is refused.
Public Class FormsAMTests_CabinetWizard
    <Fact>
    Public Sub NewCabinetFromTheMainWindowIsMadeWithItsSectionAndTheCreatorsRights()
        ' the main window's own icons (a fresh install's, the seed's): its New > Cabinet
        Dim main As ZenriMex.frmMain = OpenMain()
        Dim strName As String = Unique("Invoices")
        Dim intListed As Integer = -1
        Try
            OnDialog("frmCabinetWizard") = Later(Sub(f)
                                                     Dim frm As ZenriMex.frmCabinetWizard = CType(f, ZenriMex.frmCabinetWizard)
                                                     frm.txtName.Text = strName
                                                     frm.tabbctrlNew.SelectedTabPage = frm.tabbctrlNew.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).First(Function(p) p.Contains(frm.cmdAddSection))
                                                     OnDialog("frmSection") = Sub(g)
                                                                                  Dim dlg As ZenriMex.frmSection = CType(g, ZenriMex.frmSection)
                                                                                  dlg.txtSection.Text = "Letters"
                                                                                  dlg.btnAddSection.PerformClick()
                                                                              End Sub
                                                     frm.cmdAddSection.PerformClick()
                                                     intListed = frm.gvSection.RowCount
                                                     frm.cmdFinish.PerformClick()
                                                 End Sub)
            main.trvExplorer.SetFocusedNode(main.Getnode("DV"))
            main.popupNewCabFolder.PerformClick()
        Finally
            CloseMain(main)
        End Try
        Assert.Equal(1, intListed)
        Dim strID As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERNAME = @N AND FOLDERHEADER IS NULL", "N", strName)
        Assert.NotEqual("", strID)
        Assert.Equal("YYYYYYYYYYYY", Scalar("SELECT S.URIGHTS FROM SECURITY S JOIN FOLDERSTRUCTURE F ON F.SECURITYID = S.SECURITYID WHERE F.FOLDERID = @ID AND S.USERID = 'UR0001'", "ID", strID))
        Assert.Equal("Letters", Scalar("SELECT SECTIONNAME FROM SECTION WHERE FOLDERID = @ID", "ID", strID))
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
