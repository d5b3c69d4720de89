Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarLargeButtonItem1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnthumbnails As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents cmdTask As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imglstcardview As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuSupportOnline As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlDocumentTasks As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlDcomentProfiles As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents barStaticCoName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barStaticTotal As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents popTabPage As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popTabClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTabCloseAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTabRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTabNewTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lbDocuments As DevExpress.XtraEditors.ImageListBoxControl
End Class
