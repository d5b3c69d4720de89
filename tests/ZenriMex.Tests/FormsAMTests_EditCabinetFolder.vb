Imports Xunit

' frmEditCabinetFolder: the properties of a cabinet saved with OK (its name, audit settings, the profiles it
' offers); those of a folder chosen in the tree shown by the tree's Properties.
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

    ''' <summary>A click with the mouse in the middle of a cell of the Profiles page's grid (the cell made current first,
    ''' which scrolls its row into view as the arrow keys do, and the window brought on top).</summary>
    Private Shared Sub ClickProfileCell(ByVal frm As ZenriMex.frmEditCabinetFolder, ByVal strProfile As String, ByVal strField As String)
        Dim intRow As Integer = frm.gvProfile.LocateByValue("PROFILEID", strProfile)
        frm.gdProfile.CurrentCell = frm.gdProfile(frm.gvProfile.Columns(strField).Index, intRow)
        frm.BringToFront()
        Dim r As Drawing.Rectangle = frm.gdProfile.GetCellDisplayRectangle(frm.gvProfile.Columns(strField).Index, intRow, False)
        Dim pt As Drawing.Point = frm.gdProfile.PointToScreen(New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
        Xdo("mousemove " & pt.X & " " & pt.Y & " click 1")
    End Sub

    <Fact>
    Public Sub ProfilesTickedOnTheProfilesPageAreOfferedInTheCabinetWithTheDefault()
        Start()
        MainWindow()
        Dim strProfile As String = "PFC" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@F, @N)", "F", strProfile, "N", Unique("Permit"))
        Dim strName As String = Unique("Permits")
        Dim strID As String = NewCabinet(strName)
        Using frm As ZenriMex.frmEditCabinetFolder = Open(strID, strName)
            frm.Show()
            frm.tabctrlNew.SelectedTabPage = frm.tabpagProf
            ' Add on the built-in profile ticks its Default too; Default on the other one ticks its Add and takes the default
            ClickProfileCell(frm, "PF0001", "ADD")
            ClickProfileCell(frm, strProfile, "DEFAULT")
            frm.cmdOK.PerformClick()
        End Using
        Assert.Equal("PF0001:0 " & strProfile & ":1", Scalar("SELECT LIST(TRIM(PROFILEID) || ':' || DEFAULTPROFILE, ' ') FROM (SELECT PROFILEID, DEFAULTPROFILE FROM FOLDERPROFILE WHERE FOLDERID = @ID ORDER BY PROFILEID)", "ID", strID))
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
