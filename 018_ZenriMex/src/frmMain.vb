' Declares the instance state of the main DevExpress form. It holds references to helper objects,
' cached DataSets, grid editor items, shared-space selection values, calendar entry values and
' PDFXEdit interop handles, along with Win32, GDI and MAPI entry points. Each field starts at its
' type's default (Nothing, False, zero or DateTime.MinValue), so reference fields must be assigned
' before any code uses them. Public and Friend fields can be read and written from outside the
' form, so other forms can share state through it. For WithEvents fields, the class's Handles
' clauses follow whichever object is currently assigned.
Imports MelranexBL
Imports DEV = DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit
Imports System.Runtime.InteropServices '01 Mar 2011
Imports PDFXEdit
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTab
Imports Microsoft.VisualBasic.Logging
Imports DevExpress.XtraEditors.Repository
Imports OpenVault
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports System.IO
Imports DevExpress.XtraExport
Imports DevExpress.Utils
Imports System.Globalization
Imports EmailLog
Imports System.Security.Cryptography
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraPrinting.Native
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraRichEdit.API.Native
Imports FileTemplatesCtrl
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraEditors.ViewInfo
Imports System.Security.Policy
Imports IndexRelations
Imports DevExpress.Utils.Frames
Imports ProfileProperty
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraWaitForm
Imports DevExpress.Utils.Menu
Imports PDFSignDll
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports AxPDFXEdit
Imports TwoFactorAuth.Net
Imports DevExpress.XtraCharts
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid
Imports dvDocViewer
Imports System.Reflection

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    Private AIDetail As MelranexBL.AIModelSettings.AIAPIDetails
    Private _tokenTracker As TokenTrackingChatClient '04 June 2025
    Private OpenFolderInNewTab As Boolean '26-May-2014
    ''' <summary>
    ''' Public and left at 0.0 until some code assigns it, so anything that multiplies by it before
    ''' then gets zero.
    ''' </summary>
    Public scaleFactor As Double
    Public IsWorkflowManagerWatcher As Boolean
    Public IsDropZoneVisible As Boolean
    Private frmdrop As frmDropFolder
    Private dvFolder As dvDropfolder
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new NotifyIcon moves any Handles-bound
    ''' handlers onto the new icon and detaches them from the old one.
    ''' </summary>
    Friend WithEvents dvNotify As System.Windows.Forms.NotifyIcon
    Friend WithEvents TaskNotify As System.Windows.Forms.NotifyIcon

    Public blnLogOut As Boolean
    Dim about As frmAbout
    Private _isCollapsing As Boolean

#Region " VARIABLES "

    Private objclsFile As clsFile
    Private objtree As clsTree
    Friend objGrid As clsGrid
    Public strModule As String
    Public blnFilltab As Boolean
    Public blnOpenFile As Boolean
    Public strTaskId As String

    Private arrParam1 As ArrayList
    Private arrValue1 As ArrayList
    ''' <summary>
    ''' Until it is first assigned this holds DateTime.MinValue, so an elapsed-time comparison
    ''' against Now made before that is very large.
    ''' </summary>
    Private timeLastTimerReminderTick As DateTime

    Private Xcord As Integer

    'Navigate Tree Dialog
    Private blnFind As Boolean
    ''' <summary>
    ''' Both tree-node fields are Nothing until a node is stored in them, and either one can point
    ''' at a node that has since been removed from its TreeList.
    ''' </summary>
    Private colNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim fNode As TreeListNode
    ''' <summary>
    ''' WithEvents, so any handlers declared with Handles on this field run only while an instance
    ''' is assigned to it.
    ''' </summary>
    Friend WithEvents frmOpVault As OpenVault.frmOpenvault
    Private tempnode As TreeListNode
    Private Mouse_RightClick As Boolean
    Private objfrmpswd As frmPdfPswd
    Private strfladrs_pdf As String
    Private strmergepswd As String
    Private blnStartThumbnail As Boolean
    Public dsInfo As DataSet
    Public blnquicksearch As Boolean
    'Calendar variables
    Private TITLE As String
    Private DESCRIPTION As String
    ''' <summary>
    ''' STARTDATE and ENDDATE default to DateTime.MinValue, and nothing here forces ENDDATE to be
    ''' later than STARTDATE.
    ''' </summary>
    Private STARTDATE As DateTime
    Private ENDDATE As DateTime
    Private TAG As Integer
    Private ID As String
    Private dsCalendar As DataSet
    Private intAllow As Integer
    Private blnLockFocusChange As Boolean
    Public blnShowXbtnSrchMain As Boolean
    Private pnlBottomWidthExplorer As Integer
    Private pnlBottomWidthWorkFlow As Integer
    Private pnlBottomPanelCollepseheight As Integer
    Public strFolderSearch As String
    Private objSearch As frmSearch

    ' search in variable for tab control 
    Private strloc As ArrayList

    ''' <summary>
    ''' LayoutViewField items belong to a DevExpress LayoutView, so they stay Nothing unless a
    ''' layout view is built and its fields are stored here.
    ''' </summary>
    Private fieldPhoto As DevExpress.XtraGrid.Views.Layout.LayoutViewField '05Mar2012
    Private fieldpageno As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Public blnFolderSearch As Boolean
    Private WFHeaderItem As DevExpress.XtraBars.BarHeaderItem
    Private picNext As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private picPage As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private objdvprofsearch As DVProfileSearch.DVProfileSearch
    Public dslkpProp As DataSet
    Public dsLkpPropStatic As DataSet
    Public dsReport As DataSet
    ''' <summary>
    ''' These repository items are editors that can be attached to grid columns. A single item can
    ''' serve several columns, so changing its properties affects every column that uses it.
    ''' </summary>
    Private repspnedit As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private repDateedit As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private repcmbedit As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private repchkedit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Public imgFlagcombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private trackvalue As Integer
    ''' <summary>
    ''' ColumnView is the common base of DevExpress GridView and LayoutView, so this field can hold
    ''' either one. ActiveTable is a separate field and is not updated when the view changes.
    ''' </summary>
    Public gvActiveView As DevExpress.XtraGrid.Views.Base.ColumnView
    Public ActiveTable As DataTable
    Public strOldObjName As String
    Public strOldDesc As String
    Private br As System.Drawing.SolidBrush
    Dim blnpswd_notGiven As Boolean
    Dim blnLOut As Boolean '17Aug2012
    Public intNoOfPages As Integer
    Private pic As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Dim iEmailTempltCount As Integer '15-May-2014
    Private searchText As String
    Dim dateControlExists As Boolean ' 12 oct 2017
    Private DonotCallSelectChange As Boolean

    Public SharedSpaceSelectedFolderID As String
    Public SharedSpaceSelectedFolderIDList As String
    Public SharedSpaceSelectedFolderNameList As String
    Public SharedSpaceID As String
    Public SharedSpaceSharedWith As String
    Public SharedSpaceSharedBy As String
    Public SharedSpaceAccessRights As String
    ''' <summary>
    ''' The expiry is stored both as a DateTime and as text in separate fields, so updating one
    ''' leaves the other unchanged.
    ''' </summary>
    Public SharedSpaceExpiry As DateTime
    Public SharedSpaceExpiryString As String
    Public SharedSpaceAccessRightsEnum As String
    Public SharedWithMEID As String
    Public SharedByMEID As String
    Public arrSpecialTags As ArrayList
    'Special tags
    Private blnflgSSCheckRightclick As Boolean

#End Region
#Region " Workflow variables "
    ''' <summary>
    ''' The array is Nothing until assigned, so reading its Length or an element before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private winSize() As String
    Public blnNewTaskInFlag As Boolean
    Public blnNewTaskOutFlag As Boolean
    Private objTask As clsTask
    Private objclsWorkflow As clsWorkflow
    ''' <summary>
    ''' dtStart and dtEnd hold DateTime values. Unset they
    ''' are DateTime.MinValue, never an empty string.
    ''' </summary>
    Dim dtStart As DateTime
    Dim dtEnd As DateTime
    Dim tp As String
    Dim pt As System.Drawing.Point
    Private blnRightClick As Boolean
    Public documents As ArrayList

#End Region

    Private HitPoint As System.Drawing.Point

    Public objExport As frmExport

#Region " SHOW DVTREE AS A TAB "

    ''08 Jun 2011
    Private Const WM_COPYDATA As Integer = &H4A '09 Nov 2011

    Private blnNodesClear As Boolean
    ''' <summary>
    ''' GridHitInfo reports what lies under a point in a grid view (row, column, cell or empty
    ''' area). It is a snapshot and does not change when the grid scrolls or is refreshed later.
    ''' </summary>
    Private hitInfoVersion As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
    Private blnDragFileDownloadedVer As Boolean
    Private blnDragOrSelectVer As Boolean


#End Region

#Region " Menu Variables "

    Public folDlg As FolderBrowserDialog
    Private DVNode As String
    Public frmOpt As frmOptions
    Private dtProperty As DataTable
    ''wrong count on Version Info and target info auditlog
    Private blnhandle As Boolean
    ''' <summary>
    ''' Short holds -32768 to 32767. Arithmetic that goes past that range raises OverflowException
    ''' unless integer overflow checking is turned off for the project.
    ''' </summary>
    Private inthandle As Short
    ''wrong count on Version Info and target info auditlog

    Private dslkp As DataSet
    Private rpiCmbt As RepositoryItemComboBox
    Private rpiCmbs As RepositoryItemComboBox

    ''15Dec2024

#End Region

#Region " Folder Icon "

#End Region

#Region " Workflow Toolbar "

    'Down panel share links
    ''23 Jan 2024
    ' 23 May 2024


    '29 Aug 2024


    Friend WithEvents miEditInMelranex As DevExpress.XtraBars.BarButtonItem


#End Region

#Region " Main Controls "
    ''' <summary>
    ''' Disposing this container also disposes every component that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' As WithEvents fields, these popup menus and their items fire Handles-bound handlers only for
    ''' the instance currently assigned.
    ''' </summary>
    Friend WithEvents PopupTreeList As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupGridBlankArea As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupGridFileFolder As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popNewcabFolGridBlank As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popImportDocsGridBlank As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popArrIconGridBlank As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popPasteGridBlank As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCustomizeGridBlank As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCloseTabGridBlank As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOpenNewtabTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popNewCabFolTree As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popBurnCDTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popImportDoscTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popScanDocsTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExporttoTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCutTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCopyTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPasteTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDeleteTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRenameTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRefreshTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPropertiesTree As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popViewGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOpenWithGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popOpenNewTabGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCheckInGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCheckOutGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popUndoCheckOutGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popImportDocsGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popBurnCDGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExportToGrid As DevExpress.XtraBars.BarSubItem
    Friend WithEvents popSearchGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCutGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popCopyGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popPasteGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popDeleteGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRenameGrid As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuMelranexonWeb As DevExpress.XtraBars.BarButtonItem
#End Region

#Region " Delegate Events "

    ''' <summary>
    ''' Invoking this delegate while it is still Nothing throws NullReferenceException, so it must
    ''' be assigned first.
    ''' </summary>
    Private LoadDocument_Delegate As LoadDocument
#End Region

#Region " Authentication Sign var "
    Public blnPrevDoc As Boolean

    Private ImgSize As System.Drawing.Size
    Private SizeConst As System.Drawing.Size
#End Region
    Private blnAskLogout As Boolean
#Region "E- Mail Client Code 16-4-2012"
    ' 21 Apr 2011
#Region " E-mail Constants "
    'MAPI constants
    Public Const MAPI_LOGON_UI As Integer = &H1
    ''' <summary>
    ''' Simple MAPI flags that can be combined with Or for the flg argument of MAPISendMail: logon
    ''' UI lets MAPI prompt for a profile, and dialog shows the compose window before sending.
    ''' </summary>
    Public Const MAPI_DIALOG As Integer = &H8
    ' Recipient classes
    Private Const MAPI_TO As Integer = 1
    ''' <summary>
    ''' These values go in each recipient descriptor's class field. With 1 for To, 2 for Cc and 3
    ''' for Bcc, a Cc recipient is marked with 2.
    ''' </summary>
    Private Const MAPI_CC As Integer = 2
    Private Const MAPI_BCC As Integer = 3
#End Region

#Region " E-mail Variables "
    ''' <summary>
    ''' The list is Nothing until created, so adding an attachment path before it is instantiated
    ''' throws NullReferenceException.
    ''' </summary>
    Private m_attachments As System.Collections.Generic.List(Of String)
    Private hostName As String
#End Region
#End Region '08Jul2011

#Region " Pdf assembly "
    ''' <summary>
    ''' Like the attachment list, this must be created with New before any file path is added to it.
    ''' </summary>
    Private m_aFiles As System.Collections.Generic.List(Of String)

    ' - Components - '''14-9
    Private m_Inst As PDFXEdit.PXV_Inst
    ''' <summary>
    ''' These fields hold PDFXEdit COM objects. A document and the core instance are different
    ''' interfaces, so each must come from the matching SDK object and not be swapped between
    ''' fields.
    ''' </summary>
    Private m_Inst1 As PDFXEdit.IPXV_Document
    Private m_pxcInst As PDFXEdit.IPXC_Inst
    Private m_pxcInst1 As PDFXEdit.IPXC_Inst

    Private m_nID As Integer
    Private m_nID1 As Integer

    'Parameters : 30Aug2011
    Private fsInst As PDFXEdit.IAFS_Inst
    ''' <summary>
    ''' The permission status and permission flag values from PDFXEdit are held here as fields, so
    ''' they stay set between calls until something overwrites them.
    ''' </summary>
    Private STATUS As PDFXEdit.PXC_PermStatus
    Private PDFFLAG As PDFXEdit.PXC_PermsFlags


#End Region

#Region " Shortcuts "
    ''30 Aug 2011
    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As System.IntPtr) As Integer

#End Region

    Private blnExpanded As Boolean

    Private SaveTabCrash As PasteMenu

    Public Runtimer As StartStop_Timer
    Private blnTimerProcess As Boolean

    Public ocrStatus As OCREnableStatus
#Region " Clipboard "
    Public blnrefillshare As Boolean
    Public blnrefillsharedspace As Boolean


#End Region

#Region " Document Tasks "
#End Region
#Region " Documents Toggle button "

#End Region

#Region " Statustabs "
#End Region

#Region " Tab Right Click "

#End Region

#Region " Digital Signature "

    Public blnPreventEventOnGridDoubleClick As Boolean  ''02Oct2014

#End Region

#Region " Dragndrop "

#End Region

#Region "Design Toolbar"
    ''' <summary>
    ''' Frees a GDI object such as an HBITMAP returned by Bitmap.GetHbitmap, which the garbage
    ''' collector does not release, and returns False on failure. Deleting the same handle twice, or
    ''' one still selected into a device context, is invalid.
    ''' </summary>
    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As System.IntPtr) As Boolean
    ''' <summary>
    ''' Returns 0 on success and a nonzero MAPI error code on failure. The rsv argument is reserved
    ''' and must be 0, and sess can be IntPtr.Zero so that MAPI uses or creates its own session.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("MAPI32.DLL")>
    Public Shared Function MAPISendMail(ByVal sess As IntPtr, ByVal hwnd As IntPtr, ByVal message As MapiMessage, ByVal flg As Integer, ByVal rsv As Integer) As Integer
    End Function
#End Region

#Region "Set the Focus of Melranex "
    '28-02-2014
    <DllImport("user32.dll")>
    Private Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

#End Region

#Region "Show Window On Windows10"

    ''' <summary>
    ''' nCmdShow takes a Win32 SW_ command value. The return value reports whether the window was
    ''' visible beforehand, not whether the call succeeded.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Returns the handle of the window currently in the foreground, which may belong to another
    ''' process or be IntPtr.Zero.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function
    ''' <summary>
    ''' Returns the id of the thread that created the window and writes that thread's process id
    ''' into lpdwProcessId.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    End Function
    ''' <summary>
    ''' Joins (fAttach True) or separates (False) the input state of two threads. Every attach needs
    ''' a later detach with the same pair of ids, or the two threads keep sharing focus and key
    ''' state.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function AttachThreadInput(ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Returns the native id of the calling thread, which is the value AttachThreadInput expects.
    ''' The managed thread id from System.Threading is not interchangeable with it.
    ''' </summary>
    <DllImport("kernel32.dll")>
    Private Shared Function GetCurrentThreadId() As Integer
    End Function

#End Region

End Class
