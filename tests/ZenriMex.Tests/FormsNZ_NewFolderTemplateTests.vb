Imports System.Windows.Forms
Imports Xunit

' frmNewFolderTemplate: a new folder template is kept with its folder tree.
Public Class FormsNZ_NewFolderTemplateTests
    <Fact>
    Public Sub NewTemplateIsKeptWithItsTopFolder()
        StartClient()
        Dim strName As String = Unique("Projects")
        Using frm As New ZenriMex.frmNewFolderTemplate(True)
            frm.Show()
            frm.txtTemplate.Text = strName
            frm.cmdSave.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim strId As String = Scalar("SELECT TEMPLATEID FROM FOLDERTEMPLATEMASTER WHERE TEMPLATENAME = @N", "N", strName)
        Assert.StartsWith("FT", strId)
        Assert.NotEqual("0", Scalar("SELECT COUNT(*) FROM FOLDERTEMPLATESTRUCTURE WHERE FTID = @ID AND FOLDERHEADER IS NULL", "ID", strId))
    End Sub
End Class
