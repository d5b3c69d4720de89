' Declares the state of a DevExpress XtraForm as a partial class. Private fields hold strings,
' flags, data rows, data sets and helper objects, and Friend WithEvents fields hold DevExpress
' editors, tab pages, grids and buttons. Because the class is Partial, every part of it shares
' these fields, so a value stored by one method is what any later method reads. Every field starts
' at its type's default (False, 0 or Nothing) until code assigns it. The imports bring in data,
' threading, grid view and column types, MainModule's members and the VB file I/O helpers.
Imports System.Data
Imports System.Threading
Imports ZenriMex.MainModule
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports Microsoft.VisualBasic.FileIO


Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Dim at class level makes a field Private to this class, so only members of this class can
    ''' read or set ocrtxt, DocID, StartingAt and the other Dim fields below; each holds Nothing
    ''' until assigned.
    ''' </summary>
    Dim ocrtxt As OCR
    Dim DocID As String
    Dim StartingAt As String

    Dim CallFromBottomPanel As Boolean 'FromBP
    ''' <summary>
    ''' A DataView is a sorted or filtered view over a DataTable, so edits made through clone reach
    ''' the rows of the table it was built on.
    ''' </summary>
    Dim clone As DataView
    Dim strFileFolderID As String
    ''' <summary>
    ''' drObj holds one DataRow; changes made through it change that row inside its owning
    ''' DataTable.
    ''' </summary>
    Dim drObj As DataRow

    Dim blnSectionChange As Boolean
    Dim sqlStr As String
    Dim strPropNm As String
    Dim strDType As String
    Dim FlProfVar As String

    Dim blnDC As Boolean
    Dim blnDP As Boolean


    Dim blnrqdfld As Boolean
    Dim blnGenProf As Boolean
    Dim blnNoProfile As Boolean

    ''' <summary>
    ''' intpflag and intPID start at 0, so a stored 0 looks the same as a value that was never set.
    ''' </summary>
    Dim intpflag As Integer
    Dim intPID As Integer
    Dim strPropid As String
    Dim strProfid As String
    Dim strPropVal As String
    Dim strDataType As String
    Dim strProf As String
    ''' <summary>
    ''' dsFileright is Nothing until a DataSet is assigned, so reading its Tables before then raises
    ''' a NullReferenceException.
    ''' </summary>
    Dim dsFileright As DataSet

    ''' <summary>
    ''' These Boolean flags all start False when the form is constructed and hold whatever the last
    ''' method set, since every part of the partial class shares them.
    ''' </summary>
    Dim blnclbxRight As Boolean
    Dim blnclbxOtherRight As Boolean
    Dim blnGeneral As Boolean
    Dim blnProfile As Boolean
    Dim blnProperty As Boolean
    Dim blnSecurity As Boolean
    Dim blnAudittrail As Boolean
    Dim blnColoumnChoser As Boolean
    Dim blnAssgineSecChange As Boolean
    Dim blnWorkflow As Boolean
    Dim blnRollback As Boolean
    Dim strOwnID As String
    Dim StrTempOwner As String

    Dim strSecid As String
    Dim strOwnerName As String


    ''' <summary>
    ''' Holding the frmChangeOwner instance in a field keeps it reachable after the method that
    ''' creates or shows it returns.
    ''' </summary>
    Dim frmobjchown As frmChangeOwner

    Dim blnaddbox As Boolean

    Dim strExt As String
    ''' <summary>
    ''' strPath is declared without bounds, so it is Nothing rather than an empty array until
    ''' assigned, and reading its Length first raises an exception.
    ''' </summary>
    Dim strPath() As String


    Dim blndt As Boolean
    Dim blnClickUser As Boolean

    Dim blnOwnerChange As Boolean

    Dim iTextProp As Integer
    Dim drowProfile As DataRow

    Dim SecurityTid As String
    Dim AuditTid As String
    Dim ProfileTId As String
    Dim ParentProfTID As String
    Dim ParentSecTID As String
    Dim ParentAuditTID As String
    Dim blnfolder As Boolean
    ''' <summary>
    ''' dsIcon is a second DataSet field and is also Nothing until assigned.
    ''' </summary>
    Dim dsIcon As DataSet

    Dim strParentFolderPath As String
    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls' events with Handles clauses,
    ''' and assigning a new control to one of these fields moves those handlers to the new object.
    ''' Friend makes the controls visible to the whole assembly.
    ''' </summary>
    Friend WithEvents chkShareE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tpWorkflow As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpWorkflow As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents scrAudit As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents chkWFComplete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFCancel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAssignFlag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents scrAlert As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents chkWFCompleteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFCancelE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAssignFlagE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiateE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlTemplate As DevExpress.XtraEditors.GroupControl
    Friend WithEvents hylClearIcon As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lnkChangeIconFolder As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PictIconFolder As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupFolderTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDigitalSignStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDigitalSign As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDisplayProf As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpDociD As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnEditDocid As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtUserEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDocid As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnDeleteDocid As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdgIndex As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chkIndex As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSharedSpace As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSharedSpaceE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents hlFolderUsage As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents txtUnqID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picDVRL As DevExpress.XtraEditors.PictureEdit

    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' This follows the Windows Forms designer pattern: components placed in this container are
    ''' disposed along with it when the form is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tabctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettingsAudit As DevExpress.XtraEditors.CheckEdit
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
    ''' A GridView supplies the rows and columns that a GridControl shows for its data source, so
    ''' column and row operations go through these view fields rather than the grid controls.
    ''' </summary>
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabPageGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSubsettingProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDescr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblline3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblline2 As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' Keeping the Thread in a field leaves the thread object reachable after the method that
    ''' starts it returns, for example to check IsAlive or to call Join.
    ''' </summary>
    Dim sizeThread As Thread
    Dim objDBSize As clsSQLDBOperation
    ''' <summary>
    ''' Declared as System.Array, arrSelectedObj can hold an array of any element type or rank, so
    ''' its elements are read through GetValue or late binding instead of typed indexing.
    ''' </summary>
    Dim arrSelectedObj As Array
    ''' <summary>
    ''' WithEvents on extender lets handlers in this class attach to its events with Handles
    ''' clauses, as for the controls above.
    ''' </summary>
    Friend WithEvents extender As GridViewColumnHeaderExtender
    Dim _IconType As String
End Class
