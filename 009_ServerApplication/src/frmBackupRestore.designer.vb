Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab

Partial Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

    Private rmDrives As New ArrayList
    Private dtLastBackupRun As DateTime = Nothing
    Private strBackupFileName As String
    Private blnBackup As Boolean
    Private TmpDir As String
    Private thread As System.Threading.Thread
    Private splitSize As Long
    Private splits As Short = 1
    Private strBackupSubDirectory As String
    Private strRestoreSubDirectory As String
    Private blnCreateSafePoint As Boolean
    Private restrictedChars() As Char = {"/"c, "\"c, ":"c, "?"c, "*"c, "<"c, ">"c, """"c}
    Private BackupLocation As String
    Private RestoreLocation As String
    Private schBackupFileName As String
    Private schBackupLocation As String
    Private SplitsBurnOnDisk As String
    Private dtBackupDate As DateTime
    Private Const CS_IDLE As Integer = 0
    Private Const CS_WRITING As Integer = 1
    Private Const CS_VERIFYING As Integer = 9
    Private Const CS_ERASING As Integer = 2
    Private blnMediaChanged As Boolean
    Private tmrProgress As System.Threading.Timer
    Private filesize As Long
    Private Display As DisplayDelegate = New DisplayDelegate(AddressOf DisplayProgress)
    Private strLabelMessage As String
    Private UpdateStatusLabel As UiCallback = New UiCallback(AddressOf dlgWriteLabel)
    Private OnBackupFinished As UiCallback = New UiCallback(AddressOf dlgChangeButtonCaption)
    Private OnBackupFailed As UiCallback = New UiCallback(AddressOf dlgHidePicture)
    Private OnBurnStarting As UiCallback = New UiCallback(AddressOf dlgInitializeProgressbar)
    Private editvalue As Integer
    Private _uiUpdateCallback As UiCallback = New UiCallback(AddressOf dlgUpdateProgressbar)
    Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
    Private blnTimerStop As Boolean
    Private blnVerConfig As Boolean
    Private strRestoreDBVer As String
    Private _reservedFlag As Boolean
    Private _reservedCount As Integer
    Private _lastFolderPath As String
    Private _folderSizeTotal As Long

    Public Sub New(ByVal backup As Boolean)
        InitializeComponent()
        blnBackup = backup
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tcBackupRestore As XtraTabControl
    Friend WithEvents tpRestore As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpProcess As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents pnlLocalBackup As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtBackupLocation As TextEdit
    Friend WithEvents rbtnFullIncremental As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rbtnDiskType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblMedia As System.Windows.Forms.Label
    Friend WithEvents cmbEraseType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbxEraseDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxFinalizeDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbSpeed As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbBackupDevice As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblMediaType As System.Windows.Forms.Label
    Friend WithEvents lblDiskBackup As System.Windows.Forms.Label
    Friend WithEvents lblBackupDrive As System.Windows.Forms.Label
    Friend WithEvents rbtnRestoreType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmbBackupFolder As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbRestoreDevice As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblRestoreDrive As System.Windows.Forms.Label
    Friend WithEvents lblDiskBackupFolder As System.Windows.Forms.Label
    Friend WithEvents pnlLocalRestore As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtRestorePath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents picProcessImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblBackupLocation As System.Windows.Forms.Label
    Friend WithEvents lblLocalBackupFolder As System.Windows.Forms.Label
    Friend WithEvents lblWriteSpeed As System.Windows.Forms.Label
    Friend WithEvents cmdBack As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpBackup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents rbtnBackup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents tpManualBackup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpAutomaticBackup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tmrMediaCheck As System.Windows.Forms.Timer
    Friend WithEvents pnlMediaBackup As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtMediaBackupFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMediaBackupName As System.Windows.Forms.Label
    Friend WithEvents txtLocalBackupFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLocalBackupName As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents cmdRestorePath1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdRestorePath As System.Windows.Forms.Button
    Friend WithEvents pnlMediaRestore As DevExpress.XtraEditors.PanelControl
    Friend WithEvents rbtnBackupType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmbBackupIncrements As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLocFileName As System.Windows.Forms.Label
    Friend WithEvents lblLocDateTime As System.Windows.Forms.Label
    Friend WithEvents lblMediaFileDescription As System.Windows.Forms.Label
    Friend WithEvents lblMediaFileName As System.Windows.Forms.Label
    Friend WithEvents lblMediaDateTime As System.Windows.Forms.Label
    Friend WithEvents picBackup As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents cbxVerifyDisk As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pBarProgress As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblVerifyMessage As System.Windows.Forms.Label
    Friend WithEvents lblManualBackupDescription As System.Windows.Forms.Label
    Friend WithEvents lblRestoreDescription As System.Windows.Forms.Label
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbIncrementalBackupSchedule As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbFullBackupSchedule As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblIncrementalBackup As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdBackupLocationSchFull As System.Windows.Forms.Button
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblBackupName As System.Windows.Forms.Label
    Friend WithEvents cmdDeleteFullBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdScheduleFullBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdScheduleIncrementalBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteIncrementalBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblBackupDescription As System.Windows.Forms.Label
    Friend WithEvents txtSchBackupFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSchBackupLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBackupNameText As System.Windows.Forms.Label
End Class
