Imports Xunit

' frmSection from the cabinet wizard's Edit: a section renamed to another section's name is
' refused and the dialog stays; a new name goes into the cabinet the wizard makes.
Public Class FormsNZ_B_Section
    <Fact>
    Public Sub EditedSectionKeepsNamesUnique()
        Start()
        MainWindow()
        Dim strName As String = Unique("Projects")
        Dim blnStayed As Boolean = False
        Using frm As New ZenriMex.frmCabinetWizard
            frm.Show()
            frm.txtName.Text = strName
            frm.tabbctrlNew.SelectedTabPage = frm.tabbctrlNew.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).First(Function(p) p.Contains(frm.cmdAddSection))
            For Each strSec As String In {"Plans", "Drafts"}
                OnDialog("frmSection") = Later(Sub(f)
                                             Dim dlg = CType(f, ZenriMex.frmSection)
                                             dlg.txtSection.Text = strSec
                                             dlg.btnAddSection.PerformClick()
                                         End Sub)
                frm.cmdAddSection.PerformClick()
            Next
            frm.gvSection.FocusedRowHandle = 1
            OnDialog("frmSection") = Later(Sub(f)
                                         Dim dlg = CType(f, ZenriMex.frmSection)
                                         dlg.txtSection.Text = "plans"
                                         dlg.btnAddSection.PerformClick()
                                         blnStayed = dlg.Visible AndAlso dlg.DialogResult = Windows.Forms.DialogResult.None
                                         dlg.txtSection.Text = "Reports"
                                         dlg.btnAddSection.PerformClick()
                                     End Sub)
            frm.cmdEditSection.PerformClick()
            frm.cmdFinish.PerformClick()
        End Using
        Assert.True(blnStayed)
        Assert.Single(Messages)
        Dim strID As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERNAME = @N AND FOLDERHEADER IS NULL", "N", strName)
        Assert.Equal("Plans,Reports", Scalar("SELECT LIST(SECTIONNAME, ',') FROM (SELECT SECTIONNAME FROM SECTION WHERE FOLDERID = @ID ORDER BY SECTIONNAME)", "ID", strID))
    End Sub
End Class
