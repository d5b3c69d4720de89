Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popServerName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarstaticUser As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticblnk As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents DefaultLookAndFeel_Skins As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents pnlsearchBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpTasks As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdTasks As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvTasks As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popNewTask As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miTaskOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miPersonal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlTaskIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PopupSearch As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupSaveSearchDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lblTaskClose As DevExpress.XtraEditors.LabelControl
    Friend WithEvents trvColTask As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TRVCOLSEARCH As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarStaticLeftPane As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents mnu_btnBySize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_btnByDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_btnByName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnu_btnByIcon As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miRequestCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgNotifyIcon As DevExpress.Utils.ImageCollection
    Friend WithEvents picNewTask As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picEditTask As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picDeleteTask As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picMarkDone As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picTaskPriority As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents imglstTaskAttributes As DevExpress.Utils.ImageCollection
    Friend WithEvents tbtnSearch As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents popPrev_File As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScanDocsGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popSearchTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScanDocsGridBlank As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tmrCheckForNewTasks As System.Windows.Forms.Timer
    Friend WithEvents tbtnDetail As DevExpress.XtraBars.BarButtonItem
End Class
