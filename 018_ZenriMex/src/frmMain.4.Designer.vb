Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars.Docking2010

Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents splitleft As SplitterControl
    Friend WithEvents spiltright As SplitterControl
    Friend WithEvents popbtmpnl As PopupMenu
    Friend WithEvents popbtmview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmOpenLoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmRmvRel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmMkCrnt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmDel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCopyVer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmDelShrt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmEditVerNt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmUndoCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtmProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents AlertControl1 As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents tbtnUpfolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBtmPnl As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItemTheme As DevExpress.XtraBars.BarSubItem
    Friend WithEvents DocNoteWindow As ctlDocumentNotes
    Friend WithEvents ToolTipControllerGrid As ToolTipController
    Friend WithEvents tbtnSortBy As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemImageComboBox1 As RepositoryItemImageComboBox
    Friend WithEvents SEID As TreeListColumn
    Friend WithEvents OWNERID As TreeListColumn
    Friend WithEvents tbtnsubPDFView As BarButtonItem
    Friend WithEvents tbtnsubScanaddpages As BarButtonItem
    Friend WithEvents tbtnsubSpiltExtPages As BarButtonItem
    Friend WithEvents tbtnsubAppendFile As BarButtonItem
    Friend WithEvents tbtnsubReorderPages As BarButtonItem
    Friend WithEvents tbtnsubAdvanceEdit As BarButtonItem
    Friend WithEvents BarLinkContainerItem1 As BarLinkContainerItem
    Friend WithEvents mnuEmailAlerts As BarButtonItem
    Friend WithEvents mnuCustomizeFlag As BarButtonItem
    Friend WithEvents tbtnRefresh As BarLargeButtonItem
    Friend WithEvents popgridOpenFileLoc As BarButtonItem
    Friend WithEvents tbtnPDFOptions As BarLargeButtonItem
    Friend WithEvents poppdfoption As PopupMenu
    Friend WithEvents ICONID As TreeListColumn
    Friend WithEvents imgChkOut As DevExpress.Utils.ImageCollection
    Friend WithEvents imgThumbnailCheckout As DevExpress.Utils.ImageCollection
    Friend WithEvents popnew_WFTree As DevExpress.XtraBars.BarButtonItem
End Class
