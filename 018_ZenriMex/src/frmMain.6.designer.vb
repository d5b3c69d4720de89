Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents popupEmail As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupTbDefaultEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupTbQuickEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuRecordMgt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CustomFieldsMain As CustomFieldsControl.CustomFieldsControl
    Friend WithEvents lblRTNVolumeValue As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblRTNVolume As DevExpress.XtraEditors.LabelControl

    Friend WithEvents popViewRecordGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popAssignRetentionGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSearchMain As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repbtnSearch As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents tbtnSearchOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSearchAdv As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSearchIn As DevExpress.XtraBars.BarEditItem
    Friend WithEvents reptbtnSearchIn As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents tbsubSaveSearch As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popMergeFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popShare As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popCreateLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCopyShare As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditShare As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDeleteShare As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgMenu As DevExpress.Utils.ImageCollection
    Friend WithEvents btnShowReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents txtUnqID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbUnqID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbtnBack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnForward As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popAddToFav As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRemoveFav As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewCabinet As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupNewCabFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupFolderTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupFileTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupProfileTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupSecurityTemplate As DevExpress.XtraBars.BarButtonItem
End Class
