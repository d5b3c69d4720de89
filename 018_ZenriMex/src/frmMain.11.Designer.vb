Imports DevExpress.XtraBars

Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnManageEmails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEmailLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSharePubliclink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stShareLinks As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents stTasks As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Barsharelink As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnResendLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEditLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExpireLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReportSharelink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShowExpiredlinks As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents tbtnDelShareLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnubtmPublicSharelink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEmailFailLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popNeweForms As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem25 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem26 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem27 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEforms As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents popupeForms As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem28 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShareLinkNew As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnShareNewFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShareNewFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewReqLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCopyLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupShareLinkMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnResendMenuLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnEditMenuLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCopyMenuLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExpireLinkMenu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReportMenu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeleteMenuLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popUserListbyGroup_List As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShowHideReqActExpLinks As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemHyperLinkEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents TbtnEmailConfig As DevExpress.XtraBars.BarButtonItem

End Class
