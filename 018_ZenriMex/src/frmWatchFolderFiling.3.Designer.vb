Partial Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popupWF As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupFileLocTree As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnOCR As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupOCRLang As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnEnglish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBasque As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnGerman As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFrench As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnItalian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDutch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFraktur As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSpanish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPolish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPortuguese As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnVietnamese As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewLWFolder As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem32 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem31 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem30 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents MenuBar As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnnew As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMode As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuNewLWFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuViewLWFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grpWF As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlTreeWF As DevExpress.XtraEditors.PanelControl
    Friend WithEvents trvFilingLoc As DevExpress.XtraTreeList.TreeList
    Friend WithEvents FOLDER1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents PATH1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents NOTES1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SEID1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents OWNERID1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ICONID1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnllblfilling_locWF As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblImportLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpBatSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents spiltLocationSection As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents pnlFilingProfile As DevExpress.XtraEditors.PanelControl
End Class
