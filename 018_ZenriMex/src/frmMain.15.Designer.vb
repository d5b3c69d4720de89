Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popCompareGrid As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popBrowseCompare As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DockPanel1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents mnuArchiveLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEnableDropfolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDisableDropfolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuDocReqLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tmrGridRefresh As System.Windows.Forms.Timer
    Friend WithEvents popMSOutlook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popMSOutlookTb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnEmailPDFCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDefaultEmailApp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTbDefaultEmailApp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popShareLinks As DevExpress.XtraBars.BarSubItem
    Friend WithEvents submnuEmailExternalLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuCopyExternalLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuEditExternalLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuEmailUploadLnk As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuCopyUploadLnk As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuEditUploadLnk As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuEmailInternalLnk As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuCopyInternalLnk As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuPswdProtectPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuWatermarkPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPDFOptPswdProtect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem37 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuCnvrtToPDF As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popCnvrtPDFPswdprotect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCnvrtPDFWatermark As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popSubmnuCnvrtTo As DevExpress.XtraBars.BarSubItem
    Friend WithEvents submnuCnvrtWord As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuCnvrtExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents submnuCnvrtPptx As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuOptimizeSize As DevExpress.XtraBars.BarButtonItem

End Class
