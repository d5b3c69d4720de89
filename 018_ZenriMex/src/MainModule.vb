Imports System.IO
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The desktop client's shared module: the running session (server link, user, rights, edition
''' flags), the windows and lists every part of the client shares, and the helpers the forms call
''' from everywhere. What the whole suite shares lives once in DVCommon.ModMain; the members here
''' that carry a ModMain name only forward to it, so MainModule.X and an unqualified X reach the
''' same value.
''' </summary>
Public Module MainModule

#Region " Forwarders to DVCommon.ModMain "
    Public Property objDB As DBOperation.clsDBOperation
        Get
            Return DVCommon.ModMain.objDB
        End Get
        Set(ByVal value As DBOperation.clsDBOperation)
            DVCommon.ModMain.objDB = value
        End Set
    End Property

    Public Property objUserDefaults As MelranexBL.MelranexUserSettings.UserSettings
        Get
            Return DVCommon.ModMain.objUserDefaults
        End Get
        Set(ByVal value As MelranexBL.MelranexUserSettings.UserSettings)
            DVCommon.ModMain.objUserDefaults = value
        End Set
    End Property

    Public Property strUserId As String
        Get
            Return DVCommon.ModMain.strUserId
        End Get
        Set(ByVal value As String)
            DVCommon.ModMain.strUserId = value
        End Set
    End Property

    Public Property connectionString As String
        Get
            Return DVCommon.ModMain.connectionString
        End Get
        Set(ByVal value As String)
            DVCommon.ModMain.connectionString = value
        End Set
    End Property

    Public Property dbName As String
        Get
            Return DVCommon.ModMain.DBName
        End Get
        Set(ByVal value As String)
            DVCommon.ModMain.DBName = value
        End Set
    End Property

    Public Property dbPwd As String
        Get
            Return DVCommon.ModMain.dbPwd
        End Get
        Set(ByVal value As String)
            DVCommon.ModMain.dbPwd = value
        End Set
    End Property

    Public Property strSkinName As String
        Get
            Return DVCommon.ModMain.strskinname
        End Get
        Set(ByVal value As String)
            DVCommon.ModMain.strskinname = value
        End Set
    End Property

    Public Property openVaultMainNodeName As String
        Get
            Return DVCommon.ModMain.openVaultMainNodeName
        End Get
        Set(ByVal value As String)
            DVCommon.ModMain.openVaultMainNodeName = value
        End Set
    End Property

    Public ReadOnly Property Cl_En As Globalization.CultureInfo
        Get
            Return DVCommon.ModMain.Cl_En
        End Get
    End Property

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Message(ByVal tag As String) As String
        Return DVCommon.ModMain.Message(tag)
    End Function

    Public Sub LoadApplicationIcon(ByVal frm As Form)
        DVCommon.ModMain.LoadApplicationIcon(frm)
    End Sub

    Public Sub WaitCursor()
        DVCommon.ModMain.WaitCursor()
    End Sub

    Public Sub DefaultCursorSB()
        DVCommon.ModMain.DefaultCursorSB()
    End Sub

    Public Sub WaitDialogFrm(Optional ByVal strContain As String = Nothing, Optional ByVal parentForms As Form = Nothing)
        DVCommon.ModMain.WaitDialogFrm(strContain, parentForms)
    End Sub

    Public Sub WaitDialogFormClose(Optional ByVal blnClose As Boolean = False)
        DVCommon.ModMain.WaitDialogFormClose(blnClose)
    End Sub

    Public Function GetPath(ByVal filefolderid As String, Optional ByVal strState As String = "N") As String
        Return DVCommon.ModMain.GetPath(filefolderid, strState)
    End Function

    Public Sub AddCheckOutXML(ByVal strFileId As String, ByVal strLocalPath As String)
        DVCommon.ModMain.AddCheckOutXML(strFileId, strLocalPath)
    End Sub
#End Region

#Region " The session "
    ''' <summary>The main window, once it is made.</summary>
    Public objMain As frmMain
    ''' <summary>The link to the document server (port 3831 of strServerName).</summary>
    Public mySocket As clsClientSocket
    ''' <summary>The document server's name or address (HKCU\Software\Melranex\DVSB\Server).</summary>
    Public strServerName As String
    ''' <summary>The SQL Server instance the database is on (HKCU\...\DVSB\SQLInstanceName).</summary>
    Public strDBServerName As String
    ''' <summary>The last error of the server link; set when the connection fails.</summary>
    Public socketException As Exception
    ''' <summary>What the document server says about the licence: bar codes in the scanner.</summary>
    Public blnshowbarcode As Boolean = False

    ' The logged-in user.
    Public strUserName As String
    Public strUserFullName As String
    Public strUserEmail As String
    ''' <summary>True when the user is in the administrators group (GR0001).</summary>
    Public blnIsAdmin As Boolean = False
    Public ISADMIN As Boolean = False
    ''' <summary>The rights rows (SECURITYID, USERID, URIGHTS) of the security ids shown so far.</summary>
    Public dsSecurityRight As DataSet
    ''' <summary>While True, FileFolderRight asks the database instead of the cached rights.</summary>
    Public blnGlbCheckRights As Boolean = False

    ' Edition flags the client has beyond DVCommon's: they start off, only the licence answer
    ' of the document server may turn them on.
    Public ShowExport As Boolean = False
    Public blnServerWF As Boolean = False
    Public blnWatchFolder As Boolean = False
    Public blnSaveSearchEnable As Boolean = False

    ' The user's settings read at the start.
    Public blnIsSpellCheckEnabled As Boolean = False
    Public strDownloadPath As String = Path.Combine(Path.GetTempPath(), "Melranex")
    Public strCheckoutFilePath As String = ""
    Public strComputerName As String = Environment.MachineName
    ''' <summary>The longest name a file or folder may have.</summary>
    Public maxFlFldrCharLen As Integer = 200
    ''' <summary>The hot key that brings the client forward (key and modifier of frmOptions).</summary>
    Public HotKey As String = ""
    Public MOD_CONTROL As Integer = 0
    Public ShowHotKey As Boolean = True
    Public isConcurrent As Boolean = False
    ''' <summary>Where the workflow designer's page is (under the program folder).</summary>
    Public WFHtmlFileLocation As String = Path.Combine(Application.StartupPath, "Workflow")
    Public useDVPDFView As Boolean = True
#End Region

#Region " Windows, tables and lists the parts share "
    ''' <summary>Open edit windows by document id.</summary>
    Public hstfrmedit As New Hashtable
    ''' <summary>Open PDF viewers and editors by document id.</summary>
    Public hstfrmPdfviewer As New Hashtable
    Public hstfrmPdfEditor As New Hashtable
    Public frmobjpdfviewer As FrmPDFViewer_new
    Public frmobjpdfeditor As Object
    ''' <summary>Documents copied to the download folder to be viewed: local path -> document id.</summary>
    Public HashOpenDocuments As New Hashtable
    ''' <summary>Tabs whose grid must be filled again ("FALSE" once refreshed), by tab key.</summary>
    Public htTabCollection As New Hashtable
    ''' <summary>Which root nodes of the tree the user shows (Documents, My Workspace, ...).</summary>
    Public htLeftPanelNode As New Hashtable
    ''' <summary>The grid's column widths by field name.</summary>
    Public htColumnWidth As New Hashtable
    ''' <summary>The grid objects of the open tabs, by tab key.</summary>
    Public htGridTable As New Hashtable
    ''' <summary>Rows picked for deleting (id -> "T").</summary>
    Public htSelectedRow As New Hashtable

    ''' <summary>Folders opened in turn, for Back and Forward.</summary>
    Public arrfoldersOpend As New ArrayList
    ''' <summary>The watcher of the PDF printer's folder, whose prints are filed into the vault.</summary>
    Public PDFPrintwatchfolder As New clsPDFPrintWatcher
    ''' <summary>The border colour of the tab of a folder in a section (MySkinTabPagePainter).</summary>
    Public brcolorSECTION As Color = SystemColors.ControlDark
    Public arrCutCopyList As New ArrayList
    Public arrDragDropList As New ArrayList
    ''' <summary>The key of every image of objMain.imglstmain, by index (see GetIconIDX).</summary>
    Public IconArrayMain As New ArrayList
    Public iconCombo As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Public imgFlagRepo As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Public dsMaster As New DataSet
    Public dsColumnChooser As DataSet
    Public dsSaveSearch As DataSet
    Public dtfilesrch As DataTable
    Public dsFile As DataSet
    ''' <summary>The parameter names and values a caller fills for a stored procedure.</summary>
    Public arrParam As ArrayList
    Public arrValue As ArrayList

    Public preNode As TreeListNode
    Public cutNode As TreeListNode
    Public frmImport As frmAddFileFolder
    Public objProg As frmProgress
    Public frmDelYesNo As frmYesNo

    ' The grid, search and tab state.
    Public blnthumbnail As Boolean = False
    Public blnClickOnGrid As Boolean = False
    ' True while no search runs (a search sets it False until it is over).
    Public blnSearchThread As Boolean = True
    Public blnSaveSearch As Boolean = False
    Public strsearchText As String = ""
    Public strSaveSearchNo As String = ""
    Public DefaultSortString As String = "DOCTYPE DESC,NAME"
    Public sortString As String = DefaultSortString
    Public blnRename As Boolean = False
    Public blnActivate As Boolean = False
    Public blnExit As Boolean = False
    Public blnEnterPress As Boolean = False

    ' File transfer, paste and import state.
    Public blnDragOrCopy As Boolean = False
    Public blnFlagDragCopy As Boolean = False
    Public blnCreateVersion As Boolean = False
    Public strVersionNote As String = ""
    Public blnImport As Boolean = False
    ''' <summary>The import deletes its local sources once they are in (ticked in the import dialog).</summary>
    Public blnImportDelete As Boolean = False
    Public blnScan As Boolean = False
    Public blnStatusScan As Boolean = False
    Public blnCancelOverwrite As Boolean = False
    Public blnShowProgresbar As Boolean = False
    Public blnBurningCancel As Boolean = False
    Public blnnewver_silently As Boolean = False
    Public blnDeleteFailed As Boolean = False
    Public blnNobtn As Boolean = False
    Public strDupMsg As String = ""
    Public LastUpdatedID As String = ""
    ''' <summary>Dropped mail: entry id -> the saved .msg path.</summary>
    Public mailEntryIdPathCollection As New Hashtable
    ''' <summary>The drop folder the desktop drop zone files into.</summary>
    Public dropLocation As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex\DropFolder")

    ' Watch folders.
    Public strWFBackupPath As String = ""
    Public blnWFBackup As Boolean = False
    Public blnWFimport As Boolean = False

    ' The auto-save of checked-out files: tracing, the ids being downloaded, the kinds left alone.
    Public blnTraceOn As Boolean = False
    Public downloadFileList As New List(Of String)
    Public extList As New List(Of String)(New String() {".tmp", ".lnk", ".bak"})
    Public wordExtension As String = ".doc,.docx,.docm,.dot,.dotx,.rtf,.odt"
    Public excelExtension As String = ".xls,.xlsx,.xlsm,.xlt,.xltx,.csv,.ods"

    ' Thumbnails: their width and height.
    Public WT As Integer = 120
    Public HT As Integer = 150

    ' The scanner window's state kept between its openings.
    Public Tesseract_Dict As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ARABIC", "ara"}, {"BULGARIAN", "bul"}, {"CHINESE", "chi_sim"}, {"CROATIAN", "hrv"}, {"CZECH", "ces"},
        {"DANISH", "dan"}, {"DUTCH", "nld"}, {"ENGLISH", "eng"}, {"FINNISH", "fin"}, {"FRENCH", "fra"},
        {"GERMAN", "deu"}, {"GREEK", "ell"}, {"HEBREW", "heb"}, {"HUNGARIAN", "hun"}, {"ITALIAN", "ita"},
        {"JAPANESE", "jpn"}, {"KOREAN", "kor"}, {"NORWEGIAN", "nor"}, {"POLISH", "pol"}, {"PORTUGUESE", "por"},
        {"ROMANIAN", "ron"}, {"RUSSIAN", "rus"}, {"SERBIAN", "srp"}, {"SLOVAK", "slk"}, {"SLOVENIAN", "slv"},
        {"SPANISH", "spa"}, {"SWEDISH", "swe"}, {"THAI", "tha"}, {"TURKISH", "tur"}, {"UKRAINIAN", "ukr"},
        {"VIETNAMESE", "vie"}, {"CATALAN", "cat"}, {"CHINESE-SIMPLIFIED", "chi_sim"}, {"CHINESE-TRADITIONAL", "chi_tra"},
        {"DANISH-STANDARD", "dan"}, {"DANISH-FRAKTUR", "dan-frak"}, {"FRAKTUR", "deu-frak"}, {"HINDI", "hin"},
        {"INDONESIAN", "ind"}, {"LATVIAN", "lav"}, {"LITHUANIAN", "lit"}, {"SLOVAK-STANDARD", "slk"}, {"SLOVAK-FRAKTUR", "slk-frak"},
        {"TAGALOG", "tgl"}, {"UKRANIAN", "ukr"}}
    Public OCRLang As String = "eng"
    Public iScan_OCR_apnd As Integer = -1
    Public ScannerSize As String = ""
    Public Scan_ThumbnailSize As Integer = 100
    ' The scanner window's side panels start at the widths of its layout (a width of 0 hid them and their buttons).
    Public iScanner_LeftPanel_WD As Integer = 360
    Public iScanner_RightPanel_WD As Integer = 360
#End Region

#Region " Enums "
    ''' <summary>
    ''' The rights on a file or folder, in the order of the characters of a URIGHTS string (Y/N):
    ''' the value is the character's position.
    ''' </summary>
    Public Enum RIGHT
        LIST = 1
        PREVIEW = 2
        READ = 3
        NEWFILE = 4
        CREATEVERSION = 5
        UNDOCHECKOUT = 6
        OVERWRITEANDDELETE = 7
        CHANGESECURITY = 8
        CHANGEOWNER = 9
        NEWFOLDER = 10
        EXPORT = 11
        SETAVAILABLEPROFILE = 12
        FREAD = 3
        FWRITE = 7
        FWRITEVERSION = 5
    End Enum

    ''' <summary>
    ''' The application rights of a user, in the order of the characters of USERMASTER.APPRIGHT
    ''' (Y/N, as the user window lists them); the value is the character's position.
    ''' </summary>
    Public Enum APPRIGHT
        CREATECABINETS = 1
        CREATEPROFILEPROPERTY = 2
        SETTEMPLATE = 3
        SETAUDITSETTINGS = 4
        CUSTOMIZEFLAGS_ICONS = 5
        CREATESECTIONS = 6
        CREATEPUBLICLINKS = 9
    End Enum

    ''' <summary>The records-management rights (RTNUSERRIGHTS.RIGHTS, Y/N by position).</summary>
    Public Enum RTNRIGHT
        CREATERECORDS = 1
    End Enum

    ''' <summary>Audit events as ADDAUDITEVENT stores them: the numbers must not change.</summary>
    Public Enum AuditEvent
        Subsetting = 1
        Viewed = 2
        Import = 3
        Copy = 4
        Routed = 5
        Renamed = 6
        Move = 7
        CheckedIn = 8
        CheckedOut = 9
        VersionChanged = 10
        ChangeAudit = 11
        ProfileChanged = 12
        ChangedSecurity = 13
        ChangedOwner = 14
        Delete = 15
        Restore = 16
        PermanentDeleted = 17
        Export = 18
        Scan = 19
        Overwrite = 20
        PrintPreview = 21
        DocumentNoteChanged = 22
        UndoCheckout = 23
        Share = 24
        AssignFlag = 25
        WFInitiate = 26
        WFComplete = 27
        WFCancel = 28
        SharedSpace = 29
        PrintEvent = 30
        ExportAs = 31
    End Enum

    ''' <summary>Sent to ADDAUDITEVENT as 0 or 1.</summary>
    Public Enum AuditAccess
        Access
        Denied
    End Enum

    ''' <summary>The kinds of notification EVENTNOTIFICATION holds.</summary>
    Public Enum SYSTEMNOFICATIONTYPE
        NEWTASKIN = 1
        NEWEVENT = 2
        NEWNOTEIN = 3
        NEWNOTEOUT = 4
    End Enum

    ''' <summary>What happened to a task, as TASKEVENTS stores it.</summary>
    Public Enum SYSTEMTASKEVENT
        CHANGEPRIORITY = 1
        MARKDONE = 2
        MARKUNDONE = 3
        DOCUMENTADDED = 4
        DOCUMENTDELETED = 5
        DUEDATECHANGED = 6
        TITLECHANGED = 7
        FORWARD = 8
    End Enum

    ''' <summary>The kinds of task e-mail.</summary>
    Public Enum TaskType
        NEWTASK = 1
        CHANGETASK = 2
        DUEDATECHANGED = 3
        TASKFORWARDED = 4
        NEWFORWARDEDTASK = 5
    End Enum

    ''' <summary>The columns of a workflow instance the grid shows.</summary>
    Public Enum WFIM
        INSTANCEID
        MANAGERS
        COMPLETED
    End Enum

    Public Enum WorkflowMode
        Initiate = 1
        InProcess = 2
        InitiateInprocess = 3
        InvalidProcess = 4
    End Enum

    Public Enum OCREnableStatus
        OCRActive = 0
        OCRNotActive = 1
        OCRTrialExpired = 2
    End Enum

    ''' <summary>A document's OCR state (CONTAINER.OCRSTATUS).</summary>
    Public Enum OCR
        NotdoOCRImport = 0
        Import = 1
        Scan = 2
        NotdoOCRScan = 3
        Processing = 4
        OCRed = 5
        Failure = 6
        ReOCR = 7
        Unavailable = 8
        OtherThanPDF = 9
        TextBase = 10
        DigiSign = 11
    End Enum

    ''' <summary>How a panel was left; the values are those of the user settings.</summary>
    Public Enum PanelShowHide
        Visible = 0
        Hide = 1
        AutoHide = 2
        Hidden = 1
        VisibleAuto = 3
    End Enum

    Public Enum enumMode
        Add
        Edit
    End Enum

    Public Enum CertifyMethod
        CertificateNotUsed = 0
        CertificateUsed = 1
    End Enum

    ''' <summary>Where a PDF version is made from: the main grid, a workflow list, or a workflow step that signs.</summary>
    Public Enum ConvertPDFModule
        MainListing = 0
        WorkflowListing = 1
        WorkflowDigitallySign = 2
    End Enum

    ''' <summary>How often a scheduled job runs (WindowsTaskScheduler.TimeFormat, with WeekDay or MonthDay).</summary>
    Public Enum DayTimeFormat
        Daily = 0
        Weekly = 1
        Monthly = 2
    End Enum
#End Region

End Module
