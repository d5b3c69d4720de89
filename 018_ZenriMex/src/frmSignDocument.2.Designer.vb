Partial Class frmSignDocument
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ImageCollectionMain As DevExpress.Utils.ImageCollection
    Friend WithEvents GdViewerSign As GdPicture10.GdViewer
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents tbtnSignDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAddName As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAddInitials As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAddEmail As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAddCompany As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnAddDesignation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnDelSign As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu3 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenu2 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnmyFullname As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnmyfirstname As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnmylastname As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnmytext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnmydate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnmyCompany As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnmyemail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSign_Text As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSign_Text As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpaddtext As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents spnfontsize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnCancel_UndoCheckout As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnInitial As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSign As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnManageSign As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCross As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCheckbox As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTitle As DevExpress.XtraEditors.SimpleButton

End Class
