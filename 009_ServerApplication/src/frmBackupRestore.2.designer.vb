Partial Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

End Class
