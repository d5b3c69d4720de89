Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnsingleCardmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsingleColmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsingleRowdmode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents repmruSearch As DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit
    Friend WithEvents mnuQuickEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRelation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuAddStaticWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupWF As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuViewStaticWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExportTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupExportTo As DevExpress.XtraBars.PopupMenu
    Friend WithEvents btnCSV As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnXls As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnXlsx As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnXml As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents FBDRepLocation As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents schedulerControl1 As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents SchedulerStorage1 As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents dateNavigator1 As DevExpress.XtraScheduler.DateNavigator
    Private WithEvents dte As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents gdAudittrail As DevExpress.XtraGrid.GridControl
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdsaveprof As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdcancelprof As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents miPDFAssembly As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnTheme As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ProfPropRightPanel As ProfileProperty.ProfileProperty
    Friend WithEvents imglstTaskActions As DevExpress.Utils.ImageCollection
    Friend WithEvents Notes As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents txtCheckOutBy As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVerNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCheckout As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFlags As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDescp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtmodifd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblModifd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtsize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblsize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCreated As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblcreated As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVer As DevExpress.XtraEditors.LabelControl

End Class
