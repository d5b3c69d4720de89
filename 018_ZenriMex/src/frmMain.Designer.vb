Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList.Columns

Imports Microsoft.Win32
Imports DevExpress.Utils.Svg

Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents FavItem As DevExpress.XtraBars.BarButtonItem
    Private WithEvents WFItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents repLkpupEdit As RepositoryItemLookUpEdit
    Friend WithEvents repPicAdd As RepositoryItemPictureEdit
    Friend WithEvents popEditpdfgrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As RepositoryItemTextEdit
    Friend WithEvents popFlagSetting As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFlag As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popCustomiseFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFlagAssign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupClearFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poppdf As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popmnuSplitPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuApndPdf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImgFlag As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuThumbnails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCustomizeFlag As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popReorderGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScantofilegrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tcChild As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents pnlTreeTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPanelTree As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DockPanelProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents TabInfo As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpVersion As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpRelation As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents mruSrchFldr As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents TrvTop As DevExpress.XtraTreeList.TreeList
    Friend WithEvents FNAME As TreeListColumn
    Friend WithEvents FPATH As TreeListColumn
    Friend WithEvents ToolTipTreeTop As DevExpress.Utils.ToolTipController
    Friend WithEvents FOLID As TreeListColumn
    Friend WithEvents PnlBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpInfoTab As DevExpress.XtraEditors.GroupControl

    Friend WithEvents mnuFolderTemplates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tpGeneral As DevExpress.XtraTab.XtraTabPage


    Private Shared WM_QUERYENDSESSION As Integer = &H11

End Class
