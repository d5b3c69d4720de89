Partial Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

End Class
