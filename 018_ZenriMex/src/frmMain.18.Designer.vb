Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    Friend WithEvents popAudittrailGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popVersionGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPropertiesGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEmailasAttchment As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolTipCtlProfile As DevExpress.Utils.ToolTipController

    Friend WithEvents mnuAuditquery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuOpenNewTab As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents mnuCheckin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuUndoCheckout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuImportDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuScanDocs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBurnToCDDVD As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSubExport As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuBackupRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCloseTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnucopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSelectAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuStatusBar As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuToolBar As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuSubSkins As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuRecyclebin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuVersionHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuHelp As DevExpress.XtraBars.BarButtonItem
End Class
