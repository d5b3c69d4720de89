Partial Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ProfPropWF As ProfileProperty.ProfileProperty
    Friend WithEvents pnlSpacerBelowprofile As DevExpress.XtraEditors.PanelControl

    Friend WithEvents pnlWFOthers As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblFilename As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBatDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlApplyImport As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnFilling As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hypapplytoselectedwf As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents imglstPreview As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlTreeTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TrvTop As DevExpress.XtraTreeList.TreeList
    Friend WithEvents FNAME As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents FPATH As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents FOLID As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents mruSrchFldr As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents tbtnTurkish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnArabic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnBulgarian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCatalan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCzech As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnChinese_Simp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnChinese_tra As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDanish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDanish_Frak As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnGreek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents tbtnFinnish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCroatian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnHebrew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnHindi As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnHungarian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnIndonesian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnJapanese As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnKorean As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLatvian As DevExpress.XtraBars.BarButtonItem
End Class
