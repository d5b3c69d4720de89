Partial Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents chkWFInitiatedAllEvents As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFManageCompleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiatedCompleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFAssignedTomeCancelled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTaskOverduetoMe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tcWorkflow As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpWFEmailAlert As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpWFDelegate As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spinRemindBefore As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents chkEnableReminder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbUser As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents ImgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents chkCheckinSub As DevExpress.XtraEditors.CheckEdit
End Class
