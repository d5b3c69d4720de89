' Declares the fields of a DevExpress scanner form and the state it keeps between calls. The
' controls fall into several groups: dock panels, a single-scan panel and a batch-scan panel with
' matching settings controls, a location tree, and a ribbon with page navigation, zoom, highlight
' and OCR-language buttons. Below them, class-level variables hold scan, paging, naming, undo and
' selection state that every method of the class can read and change. Three Win32 imports at the
' end create icons from native handles and free those icons and GDI objects.
Imports System.Data.SqlClient
Imports GdPicture
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraRichEdit
Imports System.IO
Imports RecordManagement.AdrControl
Imports RecordManagement.clsCommonControl
Imports RecordManagement.GlobuSearchBar.clsGlobuSearchBar
Imports DevExpress.XtraSplashScreen
Imports System.ComponentModel
Imports System.ServiceProcess
Imports System.Management
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.config
Imports DevExpress.XtraRichEdit.Utils
Imports DevExpress.XtraPrintingLinks
Imports OpenVault
Imports DevExpress.Printing
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm
    '------------------------------------------------------------------
    'this the new form for scanner form, action is performed on this formaccordingly
    '------------------------------------------------------------------

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DockManager1 owns both dock panels. Each panel holds its child controls only through its own
    ''' ControlContainer, so controls must be added to DockPanel1_Container or DockPanel2_Container,
    ''' not to the panel itself.
    ''' </summary>
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPanel1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanel2 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    ''' <summary>
    ''' Friend WithEvents lets any code in the assembly reach the control, and lets methods with a
    ''' Handles clause bind to its events. Assigning a new instance moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents rdgScanner As DevExpress.XtraEditors.RadioGroup
    ''' <summary>
    ''' The batch panel repeats the simple-scan settings with controls of the same types, such as
    ''' cmbBatFileFormat and cmbFileFormat or cmbBatQuality and cmbQuality. A change to one set of
    ''' options usually needs the same change in the other set.
    ''' </summary>
    Friend WithEvents pnlbatchscan As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl9 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl7 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnOptBatch As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The batch panel has two check boxes for deskew and blank-page skipping. They have no
    ''' counterpart in the simple panel.
    ''' </summary>
    Friend WithEvents chkAutoDeskew As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSkpBlnkPg As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbBatFileFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBatPaperSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBatQuality As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBatscanmode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' These batch controls for the scanner UI option, the change-scanner link and the scanner name
    ''' label mirror chkScanUI, hypSimChngScan and lblSimScannerName in the simple panel.
    ''' </summary>
    Friend WithEvents chkBatUI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents hypbatChngScan As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblBatScannerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlSimpleScan As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmbFileFormat As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbPaperSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbQuality As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbScanMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkScanUI As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents hypSimChngScan As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblSimScannerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtSimDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSimFlNm As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlFileDocuments As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlFileDocumentsBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The group control holds the TreeList trvBatLocation and the section panel.
    ''' </summary>
    Friend WithEvents grpTreeSection As DevExpress.XtraEditors.GroupControl
    Friend WithEvents trvBatLocation As DevExpress.XtraTreeList.TreeList
    Friend WithEvents pnlSection As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label17 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' The ribbon has one page, RibbonPage1, with the rpgClarity and rpgHighlight groups declared
    ''' here.
    ''' </summary>
    Friend WithEvents RibbonControlScanner As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgClarity As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' BarManager1 uses these four dock controls, one for each form edge, to host its bars.
    ''' Removing any of them leaves bars docked to that edge with no host.
    ''' </summary>
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents pnlsavebtn As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnScan As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The first, previous, next and last page buttons sit next to tbstPageno, a static item that
    ''' shows text and takes no input.
    ''' </summary>
    Friend WithEvents tbtnFirstPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbstPageno As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLastPg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnActualSize As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFitWidth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFitHeight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnfitpage As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarEditItem has no editor of its own. Its editor comes from the repository item it is
    ''' bound to, so the zoom item uses RepositoryItemZoomTrackBar5, and the same pairing holds for
    ''' the other BarEditItem and Repository fields below.
    ''' </summary>
    Friend WithEvents ttbarzoompg As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar5 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents BarButtonItem52 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents dvScan As DVImageViewer.DVViewer
    ''' <summary>
    ''' Twenty-one popup buttons follow, one per OCR language, each named popbtnOCR plus the
    ''' language. A new language needs a new field of the same kind.
    ''' </summary>
    Friend WithEvents popbtnOCRArabic As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRBulgarian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRCatalan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRChinese_Sim As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRChinese_Tra As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRCroatian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRCzech As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRDanish_Frak As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRDanish_Stan As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRFinnish As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRGreek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRHebrew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRHindi As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRHungarian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRIndonesian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRJapanese As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRKorean As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRLatvian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRLithuanian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRNorwegian As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOCRRomaian As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' From here some controls are Private WithEvents rather than Friend. Only this class can reach
    ''' them, but Handles clauses still bind to them.
    ''' </summary>
    Private WithEvents pnlProfileName As DevExpress.XtraEditors.PanelControl
    Private WithEvents grpbatProfile As DevExpress.XtraEditors.GroupControl
    Private WithEvents txtBatDesc As DevExpress.XtraEditors.TextEdit
    Private WithEvents txtBatName As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label30 As DevExpress.XtraEditors.LabelControl
    Private WithEvents Label31 As DevExpress.XtraEditors.LabelControl
    Private WithEvents pnlSpacer As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' PropProfSim is a ProfileProperty control. Its events can be handled here through WithEvents.
    ''' </summary>
    Private WithEvents PropProfSim As ProfileProperty.ProfileProperty
    ''' <summary>
    ''' PopContlCntrUndo is a popup container. Its contents appear in a drop-down when a bar item or
    ''' button that is linked to it opens.
    ''' </summary>
    Private WithEvents PopContlCntrUndo As DevExpress.XtraBars.PopupControlContainer
    ''' <summary>
    ''' The batch and simple panels each have their own section lookup and scan-settings lookup,
    ''' kept as separate controls with separate data.
    ''' </summary>
    Private WithEvents lkpBatSection As DevExpress.XtraEditors.LookUpEdit
    Private WithEvents lkpSimSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents btnFileDocs As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlMiddle As System.Windows.Forms.Panel
    Private WithEvents txtBatAutoName As DevExpress.XtraEditors.TextEdit
    Private WithEvents txtBatFlSep As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkOCR As DevExpress.XtraEditors.CheckEdit
    Private WithEvents lkpBatScanSettings As DevExpress.XtraEditors.LookUpEdit
    Private WithEvents lkpSimScanSettings As DevExpress.XtraEditors.LookUpEdit
    Private WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnBatImport As DevExpress.XtraEditors.SimpleButton
    Private WithEvents Label18 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' spnBlnkPg is a spin editor whose value is decimal. The field dblBlnkPg is a Double, so
    ''' moving the value between them needs a conversion.
    ''' </summary>
    Private WithEvents spnBlnkPg As DevExpress.XtraEditors.SpinEdit
    Private WithEvents tbtnStamp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgHighlight As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    ''' <summary>
    ''' The highlight button sits next to tbClrHigh, a colour picker driven by
    ''' RepositoryItemColorEdit2.
    ''' </summary>
    Friend WithEvents tbtnHighlight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbClrHigh As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemColorEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    ''' <summary>
    ''' fbd1 is a folder browser dialog. ShowDialog returns DialogResult.OK only when the user
    ''' confirms a folder, and SelectedPath is read after that.
    ''' </summary>
    Friend WithEvents fbd1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents BarButtonItem53 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem54 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem17 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarEditItem18 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemColorEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    ''' <summary>
    ''' The prefix, start number, digit count and suffix bar items each have their own repository
    ''' editor: two text edits and two spin edits.
    ''' </summary>
    Friend WithEvents btxtprefix As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents bspnstartnum As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents bspndigits As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents btxtSuffix As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem5 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemDateEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents BarEditItem14 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemFontEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemFontEdit
    Friend WithEvents BarEditItem15 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarEditItem16 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

#Region "variable declarartion"
    ''' <summary>
    ''' Dim at class level declares a Private field. Simgroup therefore lives as long as the form
    ''' and is shared by all of its methods.
    ''' </summary>
    Dim Simgroup As DevExpress.XtraBars.Ribbon.GalleryItemGroup


    'batch bar code
    ''' <summary>
    ''' This is a 64-bit Long. CInt on it throws OverflowException once the value passes
    ''' 2,147,483,647, so arithmetic and storage that use it should stay in Long.
    ''' </summary>
    Dim LNGSIZEOCR As Long
    ''' <summary>
    ''' crntcursor holds a Cursor reference, for example so a cursor can be saved and put back
    ''' later.
    ''' </summary>
    Dim crntcursor As System.Windows.Forms.Cursor
    Dim ocrtext As String
    Dim section As String
    Dim focusedcontrol As Object
    ''' <summary>
    ''' These fields use the defaults of their types until assigned: Integer 0, Double 0.0, Boolean
    ''' False and Object Nothing.
    ''' </summary>
    Dim ilkpUnDo As Integer
    Dim dblBlnkPg As Double
    Dim blnfeeder As Boolean

    ''' <summary>
    ''' chng_dataview is declared WithEvents, so methods with a Handles clause receive DataView
    ''' events such as ListChanged. Assigning a new DataView moves those handlers off the old one.
    ''' </summary>
    Private WithEvents chng_dataview As DataView
    ''' <summary>
    ''' One Dim line declares three Integer fields, each starting at 0.
    ''' </summary>
    Dim iprefix, isuffix, idateformat As Integer
    Dim strFLNMText As String
    ''' <summary>
    ''' The OpenVault form is also WithEvents, so its events reach this form's handlers only while
    ''' this field references that instance.
    ''' </summary>
    Private WithEvents frmOpVault As OpenVault.frmOpenvault

    Dim ext As String
    Dim strDefaultScanner As String
    ''' <summary>
    ''' objNewScanSettings refers to a frmScanSettings form. It stays Nothing until code assigns an
    ''' instance.
    ''' </summary>
    Dim objNewScanSettings As frmScanSettings
    Dim iflnmcntr As Integer
    Dim strfolderid As String
    Dim strProfID As String
    Dim strfladrs As String
    ''' <summary>
    ''' Until assigned, the String fields here are Nothing, not empty strings. String comparisons
    ''' with = treat Nothing and "" as equal, but calling a member such as .Length on a field that
    ''' is Nothing throws.
    ''' </summary>
    Dim iundocntr As Integer
    Dim blnserialise As Boolean
    Dim blnundoaction As Boolean
    Dim strsaveto As String
    Dim blnApndFlg As Boolean
    ''' <summary>
    ''' Four Integer fields hold page and document counts and current positions. Each starts at 0.
    ''' </summary>
    Dim iDocPageCount As Integer
    Dim iDoc_CrntPg As Integer
    Dim iDocCnt As Integer
    Dim iCrntDoc As Integer
    Dim icompression As Integer
    Dim strCurrentfilename As String
    Dim dscounter As Integer
    ''' <summary>
    ''' The OleDb connection and data adapter are kept as fields, so they live across method calls.
    ''' An opened connection stays open until it is closed or disposed.
    ''' </summary>
    Dim con1 As OleDb.OleDbConnection
    Dim da As OleDb.OleDbDataAdapter
    Dim strDefFileNm As String
    Dim intFlSepr As Integer
    Dim strFlSepOption As String
    Dim blnstamp As Boolean
    Dim img_stamp As Integer
    Dim blnshow As Boolean
    ''' <summary>
    ''' clr is a Color structure, so before it is assigned it holds Color.Empty, not Nothing.
    ''' </summary>
    Dim clr As Color
    Dim strtesslib As String
    Dim blnnew As Boolean
    Dim strScanSettings As String
    ''' <summary>
    ''' These fields hold a LayoutView hit test result and the view it was taken from. Both stay
    ''' Nothing until assigned.
    ''' </summary>
    Dim downhitInfo As LayoutViewHitInfo
    Dim downHitView As LayoutView
    Dim blnhighlight As Boolean

    ''' <summary>
    ''' m_imageid is the only field here declared with Private; the Dim fields around it have the
    ''' same access.
    ''' </summary>
    Private m_imageid As Integer

    Dim strfilename As String
    Dim strDocName As String
    Dim ipagecnt As Integer
    Dim iRvrsPgCnt As Integer
    Dim iDocucnt As Integer
    Dim ireverse As Integer
    ''' <summary>
    ''' picwd and picht hold Integer sizes next to the picimage Bitmap.
    ''' </summary>
    Dim picwd As Integer
    Dim picht As Integer
    ''' <summary>
    ''' A Bitmap holds unmanaged GDI+ memory until Dispose is called. Replacing the reference
    ''' without disposing the old bitmap leaves that memory held until finalization.
    ''' </summary>
    Dim picimage As Bitmap
    Dim x As Integer

    Dim Main_image_id As Integer

    ''' <summary>
    ''' Six Integer fields hold four coordinates and two sizes, all 0 by default.
    ''' </summary>
    Dim x1 As Integer
    Dim y1 As Integer
    Dim x2 As Integer
    Dim y2 As Integer
    Dim wd As Integer
    Dim ht1 As Integer

    ''' <summary>
    ''' tmp_main_image_id sits beside Main_image_id, and both start at 0.
    ''' </summary>
    Dim tmp_main_image_id As Integer
#End Region

    ''' <summary>
    ''' CreateIconIndirect takes a pointer to an ICONINFO structure and returns an icon handle, or
    ''' IntPtr.Zero on failure. Win32 copies the mask and colour bitmaps into the icon, so the
    ''' caller still owns them and must free them with DeleteObject.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="CreateIconIndirect")> _
    Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Each handle returned by CreateIconIndirect must be released with DestroyIcon once it is no
    ''' longer used. Otherwise the process keeps a GDI handle for every icon it creates.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="DestroyIcon", CharSet:=CharSet.Auto)> _
    Private Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' DeleteObject frees a GDI object such as an HBITMAP, for example one returned by
    ''' Bitmap.GetHbitmap. It returns False if the handle is not valid or the object is still
    ''' selected into a device context.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")> _
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

End Class
