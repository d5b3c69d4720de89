Imports System.Windows.Forms
Imports Xunit

' frmNewFolderTemplate as Bar Admin > Folder Templates > Folder Template's New opens it
' on a fresh database: its top folder (with the folders' icon an install has) and two folders added
' with Add Folder (the button, then the tree's popup menu) and named in the tree's editor, kept with the
' name; Edit Folder Temp shows them again.
Public Class FormsNZ_NewFolderTemplateTests
    <Fact>
    Public Sub NewFolderTemplateFromBarAdminIsKept()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strName As String = Unique("Projects")
        Dim intTopFolders As Integer = -1
        Dim strShown As String = Nothing
        Try
            frm.popupFolderTemplate.PerformClick()
            Dim frmList As ZenriMex.frmFolderPropertyTemplate = Application.OpenForms.OfType(Of ZenriMex.frmFolderPropertyTemplate).Single
            Try
                OnDialog("frmNewFolderTemplate") = Sub(f) f.BeginInvoke(Sub()
                                                                            Dim dlg As ZenriMex.frmNewFolderTemplate = CType(f, ZenriMex.frmNewFolderTemplate)
                                                                            intTopFolders = dlg.trvFolder.Nodes.Count
                                                                            dlg.txtTemplate.Text = strName
                                                                            ' the dialog focused (a window manager's part of a click on it); per folder the top
                                                                            ' folder clicked, Add Folder clicked (its editor opens on the new folder), the name typed;
                                                                            ' the second by the top folder's popup menu (right click, Popup Add Folder)
                                                                            Xdo("windowfocus " & dlg.Handle.ToInt64)
                                                                            For Each strFolder As String In {"Drawings", "Contracts"}
                                                                                If strFolder = "Drawings" Then
                                                                                    Xdo(MoveTo(dlg.trvFolder, dlg.trvFolder.Nodes(0).Bounds) & " click 1 " & MoveTo(dlg.btnRoot, dlg.btnRoot.ClientRectangle) & " click 1 sleep 1 type " & strFolder)
                                                                                Else
                                                                                    Xdo(MoveTo(dlg.trvFolder, dlg.trvFolder.Nodes(0).Bounds) & " click 1 sleep 0.3 click 3")
                                                                                    Dim entry As ToolStripItem = dlg.popupFolderTemplate.Items.Cast(Of ToolStripItem).First(Function(i) i.Available AndAlso i.Text = dlg.popupAddFolder.Caption)
                                                                                    Xdo(MoveTo(dlg.popupFolderTemplate, entry.Bounds) & " click 1 sleep 1 type " & strFolder)
                                                                                End If
                                                                                Xdo("key Return")
                                                                                WaitUntil(Function() dlg.trvFolder.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Any(Function(n) n.Text = strFolder))
                                                                            Next
                                                                            dlg.cmdSave.PerformClick()
                                                                        End Sub)
                frmList.cmdNewFolderTemp.PerformClick()
                OnDialog("frmNewFolderTemplate") = Sub(f) f.BeginInvoke(Sub()
                                                                            Dim dlg As ZenriMex.frmNewFolderTemplate = CType(f, ZenriMex.frmNewFolderTemplate)
                                                                            strShown = String.Join(",", dlg.trvFolder.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(n) n.Text))
                                                                            dlg.cmdCancel.PerformClick()
                                                                        End Sub)
                frmList.gvFolderTemplate.FocusedRowHandle = frmList.gvFolderTemplate.LocateByValue("TEMPLATENAME", strName)
                frmList.cmdEditFolderTemp.PerformClick()
            Finally
                frmList.Dispose()
            End Try
            ' the template's top folder (its load went on past the folders' icon of a fresh install)
            Assert.Equal(1, intTopFolders)
            Dim strId As String = Scalar("SELECT TEMPLATEID FROM FOLDERTEMPLATEMASTER WHERE TEMPLATENAME = @N", "N", strName)
            Assert.StartsWith("FT", strId)
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM FOLDERTEMPLATESTRUCTURE WHERE FTID = @ID AND FOLDERHEADER IS NULL", "ID", strId))
            Assert.Equal("Contracts,Drawings", Scalar("SELECT LIST(FILEFOLDERNAME, ',') FROM (SELECT FILEFOLDERNAME FROM FOLDERTEMPLATESTRUCTURE WHERE FTID = @ID AND FOLDERHEADER IS NOT NULL ORDER BY 1)", "ID", strId))
            Assert.Equal("Drawings,Contracts", strShown)
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
