' Adds one button field to a partial DevExpress XtraForm class.
Imports ZenriMex
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Registry
Imports DevExpress.XtraEditors.Repository
Namespace Global.ZenleRex
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' WithEvents lets Handles clauses anywhere in the partial class bind to this button's events.
    ''' </summary>
    Public WithEvents cmdAdvance As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
