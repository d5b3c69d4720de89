Partial Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tabbctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lkupProfieTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lkupSecurityTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabpageColoumnSetting As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabpageEmail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmbAlertTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblAt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbDay As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbNotifyType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEmailAlertName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkAuditE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersionE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScannedE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettingsE As DevExpress.XtraEditors.CheckEdit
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

End Class
