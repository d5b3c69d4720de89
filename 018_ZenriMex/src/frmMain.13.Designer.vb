Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents miOpenwith As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miSignDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckInWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckOutWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miUndoCheckOutWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miDelegateWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miPriorityWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSecurityReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem32 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btbnRetScheduleTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFolderUsageTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SeparatorControl1 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents miSendEmailReminderWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuManageFavorites As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSubFavBar As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuShowHideFavBar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupFavMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents toolFavBar As DevExpress.XtraBars.Bar
    Friend WithEvents mnuFavFiles As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popupRetentionBlankGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnShowHidePreviewWF As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents StandaloneBarDockPreview As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tbtnShowHidePreview As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents popSignRequest As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSignReqSummary As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShwoComplLinks_SR As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemHyperLinkEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents tbtnFilter_SR As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckedComboBoxEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents miWFActionReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popWFActionReportGrid As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents tbtncancelreq As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btbnEmailSender As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents PictIcon As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents tbtnSignReqAuditLog As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents cmbSignRequestDisplay As DevExpress.XtraBars.BarEditItem

    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
End Class
