' Declares the instance state of a DevExpress XtraForm: cached DataSets, references to two child
' forms, grid repository editors and many Boolean flags, all shared by every method of the form.
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Dim blnCallEvent As Boolean
    Dim intloop As Integer
    Dim strProfID, strPropertyID As String
    Dim dsUserGroup, dsProperty, dsProfile As DataSet
    Dim frmobjProfile As frmAddProfile
    Dim frmobjProperty As frmAddProperties
    ''' <summary>
    ''' Int16 holds at most 32767, so assigning a larger row handle raises an overflow error.
    ''' </summary>
    Dim intRowhandle As Int16
    Dim DefaultTab As String
    Dim pt As Point
    Dim strCheckoutPathChange, strTempPathChange As String
    Dim blndelchkpath, blndeltmpfldr As Boolean
    Dim blnCheckout As Boolean
    Dim blnTask, blnTaskFill, blnGeneral As Boolean
    Dim blnFavoriteChanged As Boolean
    Dim dsetTaskMember As DataSet
    ''' <summary>
    ''' The single As clause gives all three names the ArrayList type, so their items are stored as
    ''' Object.
    ''' </summary>
    Dim MemberName, userid, username As ArrayList
    Dim blnOthers As Boolean
    Dim blnAddinChange, blnload As Boolean
    Dim blnImport As Boolean
    Dim blnAlert As Boolean
    Dim blnWorkflow As Boolean
    Dim blnIntegrations As Boolean
    Dim blnRequireStartMonitor As Boolean
    Dim dsAlerts As DataSet
    ''' <summary>
    ''' Friend WithEvents lets Handles clauses bind this editor's events, unlike the plain Dim
    ''' editors below.
    ''' </summary>
    Friend WithEvents repcmbType As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim repcmbDay As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim repTime As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Dim repAlertname As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Dim repTimeImmediate As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Dim blnEdit As Boolean
    Dim intEditRow As Integer
    Dim dtskin As DataTable
    ''' <summary>
    ''' Public, so code outside the form can read or replace this editor.
    ''' </summary>
    Public cmbIcon As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private components As System.ComponentModel.IContainer
    Dim lockcheck As Boolean
    Dim dsLWF As DataSet
    Dim OfficeVersion As String
    Dim FormLoadAddins As Boolean

    Friend WithEvents cbxStartMelranex As DevExpress.XtraEditors.CheckEdit
End Class
