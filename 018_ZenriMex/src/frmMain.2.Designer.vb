Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpAuditTrail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdRelation As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRelation As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdVersion As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvVersion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpImage As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlPrevNext As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdPrevPg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNextPg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlImagePreview As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdOpenFile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pictbtmpanel As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents grpGenImage As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTarget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblversion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbltarget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spiltInfotab As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents tpShortcuts As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpShortcut As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdShortcuts As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvShortcuts As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView6 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popupNewFolder1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFolderTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFolder As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuPropertyTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imglstlayout As System.Windows.Forms.ImageList
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents zoomtbbar As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents tbtlv As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents stdocbarmain As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barGridLayout As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbZoomtbview As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents tbtnMultiColmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtncarouselmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMultiRowmode As DevExpress.XtraBars.BarButtonItem

End Class
