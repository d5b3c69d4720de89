' Declares the state of a DevExpress XtraForm that is split across partial class declarations:
' private flags, strings and data objects, grid repository editor items, and the tab pages, grids,
' check edits, buttons, labels and text boxes of a tabbed dialog. Fields marked WithEvents let
' Handles clauses anywhere in the class bind to their events. Whenever such a field gets a new
' instance, those handlers move to it. Apart from rpilookupedit, every object field here starts as
' Nothing until something assigns it, Boolean flags start False and Integer fields start at 0.
Imports ZenriMex
#Region "Imports"
Imports System.Drawing.Color
Imports Microsoft.VisualBasic.compatibility
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Resources
Imports DevExpress.XtraBars
Imports System.Security
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
#End Region
Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Declarations"
    ''' <summary>
    ''' Dim at class level declares a Private field, so the mix of Dim and Private in this region
    ''' makes no difference to visibility.
    ''' </summary>
    Dim blnfromviewer As Boolean
    Dim clone As DataView
    ''' <summary>
    ''' Being WithEvents, the date editor's events can be handled with Handles, but nothing fires
    ''' until an instance is assigned to this field.
    ''' </summary>
    Dim WithEvents dte As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private strFileFolderID As String
    Private drObj As DataRow
    Private sqlStr As String
    Private strPropNm As String
    Private strDType As String
    Private FlProfVar As String
    Private grdld As Boolean
    Dim tableName As String
    Dim blnDC As Boolean
    Private blnDP As Boolean
    ''' <summary>
    ''' Friend makes this check editor reachable from anywhere in the assembly, not just inside this
    ''' form.
    ''' </summary>
    Friend WithEvents rpiAddChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Unlike the check editors, the two combo box editors are not WithEvents, so any event wiring
    ''' for them has to use AddHandler.
    ''' </summary>
    Dim rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents rpiChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim blnrqdfld As Boolean
    Dim blnGenProf As Boolean
    Dim blnNoProfile As Boolean
    ''' <summary>
    ''' Holds 0 until assigned, so a check against 0 cannot tell "never set" apart from an explicit
    ''' zero.
    ''' </summary>
    Dim intpflag As Integer
    Private intPID As Integer
    Private strPropid As String
    Dim strProfid As String
    Private strPropVal As String
    Private strDataType As String
    Private strProf As String
    ''' <summary>
    ''' Nothing until a DataSet is assigned, so reading its Tables before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Private dsFileright As DataSet
    Dim blnclbxRight As Boolean
    Dim blnGeneral As Boolean
    Dim blnProfile As Boolean
    Dim blnSecurity As Boolean
    Dim blnAudittrail As Boolean
    Dim blnColoumnChoser As Boolean
    Private blnRollback As Boolean
    Private strOwnID As String
    Private strOwner As String
    Private frmobjchown As frmChangeOwner
    Dim blnaddbox As Boolean
    Private strFileName As String
    Private strExt As String
    Private drwr As String
    ''' <summary>
    ''' The array stays Nothing until it is assigned or ReDim'd, and UBound or indexing before that
    ''' throws.
    ''' </summary>
    Private strPath() As String
    Private strOldObjectName As String
    Dim blndt As Boolean
    Dim blnClickUser As Boolean
    Private blnOwnerChange As Boolean
#End Region
    Friend WithEvents tabColumnChoser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ChkPropertyDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpDefProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpAssgProp As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' As New creates the lookup editor when the form object is constructed, so unlike the other
    ''' object fields it is never Nothing at first use, and its Handles clauses are live from the
    ''' start.
    ''' </summary>
    Friend WithEvents rpilookupedit As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    ''' <summary>
    ''' Integer field that defaults to 0 until assigned.
    ''' </summary>
    Dim iTextProp As Integer
#Region " Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Control fields from here on are Friend WithEvents, so each control's events can be tied to
    ''' handlers through Handles.
    ''' </summary>
    Friend WithEvents tabctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents lblFolProf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clboxRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabctrlUG As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' Each audit option has its own CheckEdit field, so a handler written for one of them reacts
    ''' to that box alone and not to the group.
    ''' </summary>
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRoute As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestore As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2Trash As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Grid views are separate fields from their GridControls, and row and cell events are raised
    ''' by the view, so handlers for them attach here rather than to gdProfile or gdRight.
    ''' </summary>
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabPageGeneral As DevExpress.XtraTab.XtraTabPage
    ''' <summary>
    ''' The OK, Cancel and Apply buttons are ordinary SimpleButtons; what each one does depends on
    ''' the Click handlers bound to these fields.
    ''' </summary>
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkProfileSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtVer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    ''' <summary>
    ''' Text editors whose EditValue or Text are read and written through these references once the
    ''' controls have been created.
    ''' </summary>
    Friend WithEvents txtDescr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblIcon As System.Windows.Forms.Label
#End Region
End Class
End Namespace
