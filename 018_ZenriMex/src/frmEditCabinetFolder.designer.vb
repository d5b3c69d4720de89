Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents rpiAddChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiDefaultSec As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents tabColumnChoser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ChkPropertyDisplay As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSubFolderCustomize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gdDefCol As GridControl
    Friend WithEvents gvDefCol As GridView
    Friend WithEvents gdAvailProp As GridControl
    Friend WithEvents gvAvailProp As GridView
    Friend WithEvents gdAssgProp As GridControl
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvAssgProp As GridView
    Friend WithEvents grpDefProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpAssgProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tabEmailAlert As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkAuditE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersionE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScannedE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettingsEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkViewE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRouteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestoreE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRenameE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeletedE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfileE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2TrashE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedoutE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoveE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedInE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwnerE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurityE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAddE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbAlertTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblAt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
End Class
