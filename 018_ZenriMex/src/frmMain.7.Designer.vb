Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popupAuditTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupTemplates As DevExpress.XtraBars.PopupMenu

    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarLargeButtonItem


    Friend WithEvents mnuFolderTemplates1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents imgToolbar As DevExpress.Utils.ImageCollection
    Friend WithEvents popAddToFav_Tree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pop_FavFlFldr As DevExpress.XtraBars.PopupMenu
    Friend WithEvents poptreeAddtoFav As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popWorkflow As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popCurrentStepWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCancelWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDelegateWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlWorkFlow As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents popupWFOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupWFNextAction As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popupWFHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupWorkflow As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popWFHistoryGrid As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents txtGeneralTabWFname As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGeneralTabWFname As DevExpress.XtraEditors.LabelControl
    Friend WithEvents popupWFcancel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popWFOpenlocaion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents WFINSTANCEID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents PROFID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents img1010 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnusubEdit As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuQueryWFHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DvWFHistoryClient As dvWFHistory.dvWFHistory
    Friend WithEvents tbtnImageBasedEditing As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnesign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents splitDocPrev As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents pnlDocView As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DvDocViewer As dvDocViewer.dvDocViewer
    Friend WithEvents mnuShowDocViewer As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuWFCounts As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents mnuShowSignatureLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popSignatureLogGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDigitalSignGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents scrollGeneral As DevExpress.XtraEditors.XtraScrollableControl
End Class
