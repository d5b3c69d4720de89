Imports Server_Application

' The document pages: e-forms, advanced imports and data export jobs, through frmServer's handlers.
Public Class DocumentsPageTests
    Implements IDisposable

    Private ReadOnly frm As frmServer

    Public Sub New()
        Connect()
        Exec("DELETE FROM EFORM_MASTER")
        Exec("DELETE FROM WATCHFOLDER")
        Exec("DELETE FROM DATAEXPORTJOBS")
        Exec("DELETE FROM PROFILE WHERE PROFILEID = 'PFT002'")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFT002', 'Test Scans')")
        Environment.SetEnvironmentVariable("TASKSCHEDULER_FOLDER", IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.Tasks", Guid.NewGuid().ToString("N")))
        frm = New frmServer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub EFormIsAddedAndDeleted()
        Using dlg As New frmEForms(frmEForms.OpenMode.NewMode, "")
            dlg.txtName.Text = "Leave request"
            dlg.chkPublish.Checked = True
            Invoke(dlg, "btnSave_Click", Nothing, EventArgs.Empty)
        End Using
        Invoke(frm, "getEFormList")
        Assert.Equal("Leave request", frm.gvEForms.GetRowCellValue(0, "FORMNAME"))
        Assert.True(frm.btnDeleteEForm.Enabled)
        Answering(Sub() Invoke(frm, "btnDeleteEForm_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM EFORM_MASTER"))
    End Sub

    <Fact>
    Public Sub AdvancedImportIsListedAndDeleted()
        Using dlg As New frmWatchFolderWizard(True)
            dlg.txtName.Text = "Scans"
            dlg.txtPath.Text = IO.Path.GetTempPath()
            dlg.cmbProfile.EditValue = "Test Scans"
            Invoke(dlg, "btnSave_Click", Nothing, EventArgs.Empty)
        End Using
        Invoke(frm, "GetServerWFdata", True)
        Assert.Equal(1, frm.gvAdvancedImport.RowCount)
        frm.gvAdvancedImport.FocusedRowHandle = 0
        Answering(Sub() Invoke(frm, "btnDelAdvImp_Click", Nothing, EventArgs.Empty), DialogResult.Yes)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM WATCHFOLDER"))
    End Sub

    <Fact>
    Public Sub DataExportJobGetsADailyTask()
        Using dlg As New frmDataExportEntry(frmEForms.OpenMode.NewMode, 0)
            dlg.txtJobName.Text = "Nightly CSV"
            dlg.txtExportTo.Text = IO.Path.GetTempPath()
            Invoke(dlg, "btnSave_Click", Nothing, EventArgs.Empty)
        End Using
        Invoke(frm, "FillDataExport")
        Assert.Equal("Set Task...", frm.gvDataExport.GetRowCellValue(0, "RUNAT"))
        frm.gvDataExport.FocusedRowHandle = 0
        Dim link As New DevExpress.XtraEditors.HyperLinkEdit
        frm.gdDataExport.Controls.Add(link)
        Invoke(frm, "rephypSetTask_Click", link, EventArgs.Empty)
        Assert.StartsWith("At ", CStr(frm.gvDataExport.GetRowCellValue(0, "RUNAT")))
        Assert.Equal(True, frm.gvDataExport.GetRowCellValue(0, "STATUS"))
    End Sub
End Class
