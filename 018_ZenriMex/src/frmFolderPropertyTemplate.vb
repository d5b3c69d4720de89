' Holds state shared across this partial form class: two grid check-box editors whose events can
' be handled, the current OtherTemplate selection and a DataSet.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports MelraNexApp.clsUtility
Imports ZenriMex.ClsFolder
Imports DevExpress.XtraEditors.Controls
Imports MelranexBL.UserActivity.ClsLog
Imports MelranexBL.dvClientActivities
Imports MelranexBL.dvClientActivities.ActivityType
Imports MelranexBL.dvClientActivities.ActivityConstants
Imports DevExpress.XtraEditors.Repository


Partial Public Class frmFolderPropertyTemplate
    ''' <summary>
    ''' WithEvents lets this class's methods handle the editor's events through Handles clauses.
    ''' </summary>
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    ''' <summary>
    ''' Holds Nothing until a value is assigned.
    ''' </summary>
    Private CurSelection As OtherTemplate

    Dim dsFileright As DataSet
End Class
