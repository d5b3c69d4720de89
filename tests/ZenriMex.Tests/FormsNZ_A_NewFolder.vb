Imports System.Windows.Forms
Imports Xunit

' frmNewfolder (New > Folder on a cabinet, as the main window opens it): a plain folder, a folder
' tree made from a folder template, and folders named by a column of a CSV file.
Public Class FormsNZ_A_NewFolder
    Private Shared Function Folders(ByVal strParent As String) As String
        Return Scalar("SELECT LIST(TRIM(FOLDERNAME), ',') FROM (SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @P ORDER BY FOLDERNAME)", "P", strParent)
    End Function

    <Fact>
    Public Sub SaveMakesTheFolderUnderTheCabinet()
        StartClient()
        Dim strCabinet As String = NewCabinet(Unique("Clients"))
        Using frm As New ZenriMex.frmNewfolder(strCabinet, "", False, False)
            frm.Show()
            frm.txtName.Text = "ACME Ltd"
            frm.txtDesc.Text = "key account"
            frm.cmdSave.PerformClick()
        End Using
        Assert.Equal("ACME Ltd", Folders(strCabinet))
        Assert.Equal("key account", Scalar("SELECT FOLDERDESC FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @P", "P", strCabinet))
    End Sub

    <Fact>
    Public Sub OverlongNameIsRefused()
        StartClient()
        Dim strCabinet As String = NewCabinet(Unique("Archive"))
        Using frm As New ZenriMex.frmNewfolder(strCabinet, "", False, False)
            frm.Show()
            frm.txtName.Text = New String("x"c, ZenriMex.MainModule.maxFlFldrCharLen + 1)
            frm.cmdSave.PerformClick()
        End Using
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @P", "P", strCabinet))
        Assert.Contains(DVCommon.ModMain.Message("A720"), Messages)
    End Sub

    <Fact>
    Public Sub TemplateGivesTheFolderItsSubFolders()
        StartClient()
        Dim strCabinet As String = NewCabinet(Unique("Projects"))
        Dim strTemplate As String = "FTZ" & New Random().Next(1000000, 9999999).ToString
        Dim strTop As String = "TDZ" & strTemplate.Substring(3)
        Exec("INSERT INTO FOLDERTEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, OWNERID) VALUES (@ID, @N, 'UR0001')", "ID", strTemplate, "N", Unique("Project"))
        Exec("INSERT INTO FOLDERTEMPLATESTRUCTURE (FILEFOLDERID, FTID, FILEFOLDERNAME, FOLDERDESC, ACTUALICON, APPLYPARENTPROFILE, APPLYPARENTSECURITY, APPLYPARENTAUDIT) VALUES (@ID, @FT, 'Project', 'a project', 1, 1, 1, 1)", "ID", strTop, "FT", strTemplate)
        For Each t As String() In {New String() {"X", "Drawings"}, New String() {"Y", "Invoices"}}
            Exec("INSERT INTO FOLDERTEMPLATESTRUCTURE (FILEFOLDERID, FTID, FILEFOLDERNAME, FOLDERHEADER, ACTUALICON, APPLYPARENTPROFILE, APPLYPARENTSECURITY, APPLYPARENTAUDIT) VALUES (@ID, @FT, @N, @H, 1, 1, 1, 1)",
                 "ID", "TD" & t(0) & strTemplate.Substring(3), "FT", strTemplate, "N", t(1), "H", strTop)
        Next
        Using frm As New ZenriMex.frmNewfolder(strCabinet, "", False, False)
            frm.Show()
            frm.rdoTemplate.SelectedIndex = 0
            frm.lkupFolderTemplate.EditValue = strTemplate
            frm.txtName.Text = "Bridge"
            frm.cmdSave.PerformClick()
        End Using
        Assert.Equal("Bridge", Folders(strCabinet))
        Dim strNew As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @P", "P", strCabinet)
        Assert.Equal("Drawings,Invoices", Folders(strNew))
        Assert.Equal("a project", Scalar("SELECT FOLDERDESC FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", "ID", strNew))
    End Sub

    <Fact>
    Public Sub CsvMakesAFolderForEachRow()
        StartClient()
        Dim strCabinet As String = NewCabinet(Unique("Suppliers"))
        Dim strCsv As String = IO.Path.Combine(IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N") & ".csv")
        IO.File.WriteAllLines(strCsv, {"Name,City", "Northwind,Leeds", "Contoso,York"})
        OnDialog("DialogForm") = Sub(f) FormsNZAHelpers.PickFile(f, strCsv)
        Exec("DELETE FROM PROFILEPROPERTIES WHERE PROFILEID = 'PF9302'")
        Exec("DELETE FROM PROFILE WHERE PROFILEID = 'PF9302'")
        Exec("DELETE FROM PROPERTIES WHERE PROPERTYID = 'PR9302'")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PF9302', 'Supplier')")
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PR9302', 'City', 'TEXT')")
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PF9302', 'PR9302', 1)")
        Using frm As New ZenriMex.frmNewfolder(strCabinet, "", False, True)
            frm.Show()
            frm.btnBrowseCSV.PerformClick()
            Assert.Equal(strCsv, frm.txtCSVFileName.Text)
            frm.cmbColumnName.SelectedIndex = 0
            frm.lkpProfile.EditValue = "PF9302"
            frm.gvProfile.SetRowCellValue(0, "PROPERTYVALUE", "City")
            frm.cmdSave.PerformClick()
        End Using
        Assert.Equal("Contoso,Northwind", Folders(strCabinet))
        Assert.Equal("Leeds", Scalar("SELECT P.PROPERTYVALUE FROM FOLDERPROPERTIES P JOIN FOLDERSTRUCTURE F ON F.FOLDERID = P.FOLDERID WHERE F.FOLDERHEADER = @P AND F.FOLDERNAME = 'Northwind' AND P.PROPERTYID = 'PR9302'", "P", strCabinet))
    End Sub
End Class
