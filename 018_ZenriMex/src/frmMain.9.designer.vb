Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents BarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem22 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarHeaderItem4 As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BarHeaderItem5 As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents miWFUserTP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miWFUserDP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miWFUserWSPie As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarHeaderItem6 As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents miWFManagerTP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewCSVFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupCSVNewFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFolderFromCSV As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popNewFoldersCSV As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFoldersFromCSVGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miWFMangerDP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarHeaderAdmin As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents BarSubFileCounts As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popfilesbyExtension As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilesbycabinet As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilesbyuser As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFilescheckoutuser As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOCRSum As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubFileLists As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popChekoutFilesUser_List As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents popAssignedProf_List As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemLookUpEdit_Prof_list As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents popOwner_List As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemCheckedComboBoxEdit_Owner_list As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents popVersion_list As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarHeaderCustom As DevExpress.XtraBars.BarHeaderItem
    Friend WithEvents popAddEditReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miWFManagerWP As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuFindDuplicates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgReportCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuEFormQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents StandaloneBarDockControlReports As DevExpress.XtraBars.StandaloneBarDockControl
End Class
