Partial Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarMgrFiling As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents grpMiddle As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SpiltLeft As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents GrpLeft As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SpiltRight As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents trvWF As DevExpress.XtraTreeList.TreeList
    Friend WithEvents WFFolder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents WFPath As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents WFStatus As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents IncFolder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnlGrid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PnlViewer As DevExpress.XtraEditors.PanelControl
    Friend WithEvents StandaloneBarDockViewTop As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarViewTop As DevExpress.XtraBars.Bar
    Friend WithEvents gdFileData As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFiledata As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tbtnpan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFitWidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnZoomIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnZoomOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GdViewerWatchFolder As GdPicture10.GdViewer
    Friend WithEvents BarViewBottom As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnNextPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StandaloneBarDockViewBottom As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tbtnPrevPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFileName As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbstNoOfPage As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnRotateRight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRotateLeft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFitPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAutoZoom As DevExpress.XtraBars.BarButtonItem
End Class
