Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popbtnOCRRussian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRSerbian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRSlovak_Frak As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRSlovak_Stan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRSlovenian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRSwedish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRTagalog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRThai As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRUkrainian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnTurkish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnApplytoallcrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem18 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSplitPgView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgSplitPgview As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents rpgOCR As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents tbtnDeskewPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRFrench As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRItalian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRDutch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRPortuguese As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRSpanish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRVietnamese As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRPolish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRBasque As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRGerman As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRFranktur As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCREnglish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuOCRLang As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtbZoneOCR As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbstTotalPages As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit8 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents grpBatDocOpt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblLine As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgSettings As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents tbtnScanSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents poptbtnPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSelectionErase As DevExpress.XtraBars.BarButtonItem
End Class
