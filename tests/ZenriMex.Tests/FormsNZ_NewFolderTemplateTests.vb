Imports System.Windows.Forms
Imports Xunit

' frmNewFolderTemplate (J-018-N04) as Bar Admin > Folder Templates > Folder Template's New opens it
' on a fresh database: its top folder (with the folders' icon an install has), kept with the name.
Public Class FormsNZ_NewFolderTemplateTests
    <Fact>
    Public Sub NewFolderTemplateFromBarAdminIsKept()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strName As String = Unique("Projects")
        Dim intTopFolders As Integer = -1
        Try
            frm.popupFolderTemplate.PerformClick()
            Dim frmList As ZenriMex.frmFolderPropertyTemplate = Application.OpenForms.OfType(Of ZenriMex.frmFolderPropertyTemplate).Single
            Try
                OnDialog("frmNewFolderTemplate") = Sub(f) f.BeginInvoke(Sub()
                                                                            Dim dlg As ZenriMex.frmNewFolderTemplate = CType(f, ZenriMex.frmNewFolderTemplate)
                                                                            intTopFolders = dlg.trvFolder.Nodes.Count
                                                                            dlg.txtTemplate.Text = strName
                                                                            dlg.cmdSave.PerformClick()
                                                                        End Sub)
                frmList.cmdNewFolderTemp.PerformClick()
            Finally
                frmList.Dispose()
            End Try
            ' the template's top folder (its load went on past the folders' icon of a fresh install)
            Assert.Equal(1, intTopFolders)
            Dim strId As String = Scalar("SELECT TEMPLATEID FROM FOLDERTEMPLATEMASTER WHERE TEMPLATENAME = @N", "N", strName)
            Assert.StartsWith("FT", strId)
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM FOLDERTEMPLATESTRUCTURE WHERE FTID = @ID AND FOLDERHEADER IS NULL", "ID", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
