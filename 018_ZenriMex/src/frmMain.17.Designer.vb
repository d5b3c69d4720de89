Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents mnuVersion1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewTask As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnDeleteTask As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnPriority As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnMarkDone As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnFileTask As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnNew As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnImport As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnScan As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnCut As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnCopy As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnPaste As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnDelete As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnRecycleBin As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnSaveSearch As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnTask As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnExplorer As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbMain As DevExpress.XtraBars.Bar
    Friend WithEvents popDocuments As DevExpress.XtraBars.PopupMenu
    Friend WithEvents trvTask As DevExpress.XtraTreeList.TreeList
    Friend WithEvents trvSearch As DevExpress.XtraTreeList.TreeList
    Friend WithEvents tbtnEditTask As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents mnuOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents mnuNewCabFol As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popTask As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miNewTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miEditTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miDeleteTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miPriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miMarkDone As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miFileTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tmrReminder As System.Windows.Forms.Timer
End Class
