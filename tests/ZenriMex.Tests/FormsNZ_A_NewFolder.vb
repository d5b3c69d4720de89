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
End Class
