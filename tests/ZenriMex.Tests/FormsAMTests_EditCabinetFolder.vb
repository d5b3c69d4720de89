Imports Xunit

' frmEditCabinetFolder: the properties of a cabinet saved with OK; those of a folder chosen in the tree
' shown by the tree's Properties.
Public Class FormsAMTests_EditCabinetFolder
    Private Shared Function Open(ByVal strID As String, ByVal strName As String) As ZenriMex.frmEditCabinetFolder
        Dim dt As New DataTable
        For Each c As String In {"NAME", "ID", "PATH", "LINKTO"}
            dt.Columns.Add(c)
        Next
        Return New ZenriMex.frmEditCabinetFolder(dt.Rows.Add(strName, strID, strID, ""))
    End Function

    <Fact>
    Public Sub OkSavesTheNewNameAndOwnAuditSettingsAndLeavesTheDefaultAlone()
        Start()
        MainWindow()
        Dim strName As String = Unique("Invoices")
        Dim strID As String = NewCabinet(strName)
        Using frm As ZenriMex.frmEditCabinetFolder = Open(strID, strName)
            frm.Show()
            frm.txtName.Text = strName & " 2024"
            frm.tabctrlNew.SelectedTabPage = frm.tabpageAud
            frm.rdoAuditOption.SelectedIndex = 2
            frm.chkView.Checked = False
            frm.cmdOK.PerformClick()
        End Using
        Assert.Equal(strName & " 2024", Scalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", "ID", strID))
        Dim strAudit As String = Scalar("SELECT AUDITID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", "ID", strID)
        Assert.NotEqual("AT00000001", strAudit)
        Assert.StartsWith("00", Scalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID", "ID", strAudit))
        Assert.Equal(New String("1"c, 29), Scalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = 'AT00000001'"))
    End Sub

    <Fact>
    Public Sub NameOfAnotherCabinetIsRefused()
        Start()
        MainWindow()
        Dim strOther As String = Unique("Orders")
        NewCabinet(strOther)
        Dim strName As String = Unique("Offers")
        Dim strID As String = NewCabinet(strName)
        Using frm As ZenriMex.frmEditCabinetFolder = Open(strID, strName)
            frm.Show()
            frm.txtName.Text = strOther
            frm.cmdOK.PerformClick()
        End Using
        Assert.Equal(strName, Scalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", "ID", strID))
        Assert.Single(Messages)
    End Sub

    <Fact>
    Public Sub PropertiesOfAFolderChosenInTheTreeShowTheFolder()
        Dim frmMain As ZenriMex.frmMain = OpenMain()
        Try
            Dim strFolder As String = NewSubfolder(NewCabinet(Unique("Leases")), "2026")
            ShowFolder(frmMain, Scalar("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", "ID", strFolder).Trim & "\" & strFolder)
            frmMain.popPropertiesTree.PerformClick()
            Dim frm As ZenriMex.frmEditCabinetFolder = Application.OpenForms.OfType(Of ZenriMex.frmEditCabinetFolder).Single
            Assert.Equal("2026", frm.txtName.Text)
            frm.Close()
        Finally
            CloseMain(frmMain)
        End Try
    End Sub
End Class
