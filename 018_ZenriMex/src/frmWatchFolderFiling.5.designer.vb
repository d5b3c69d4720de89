Partial Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnLithuanian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNorwegian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRomanian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnRussian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSlovak_sta As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSlovak_Frak As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSlovenian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSerbian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSwedish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnTagalog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnThai As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnUkrainian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFolderNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFolderDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFolderRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFolderRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mruFlnmWF As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents tbtnmousewheel As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tbtnMouseWheelPageChanging As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMouseWheelPageScrolling As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMouseWheelZoomChanging As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMousepan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lblNotes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNotes As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWF As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupWF As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents pnlFillingMode As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rdgFiling As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblfilingmode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents DvFilenameTemplate1 As dvFilenameTemplate.dvFilenameTemplate
    Friend WithEvents DvFilenameTemplateListing1 As dvFilenameTemplateListing.dvFilenameTemplateListing
    Friend WithEvents pnlAI As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit

End Class
