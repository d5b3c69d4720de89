Partial Class frmImageEditor
    Inherits DevExpress.XtraEditors.XtraForm

End Class
