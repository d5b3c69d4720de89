' Holds the scanner form's construction and shared state. The constructor builds the designer
' controls, then sets a toolbar edit value from a resource string. The fields keep Boolean mode
' flags, temporary folder paths, data sets and tables, and one GdPicture imaging instance for the
' form's other code to use.
Imports GdPicture
Imports GdPicture.API
Imports GdPicture.BarcodeProfessional
Imports System.IO
Imports gdocx
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' InitializeComponent has to run first because tbstBlbkPg is created there; setting its
    ''' EditValue earlier would hit a Nothing reference.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        tbstBlbkPg.EditValue = My.Resources.Scan_PageSkipMsg
    End Sub
    Public blnisminimisedbyme As Boolean = False
    Public blnupdatingTracker As Boolean = False
    Public blnSkipBarcodeSeparator As Boolean = False
    Public blnPasteEnable As Boolean = False
    Public blnscanstart As Boolean = False
    Private ADRPercent As Double = 80.0
    Dim erasersize As Single = 25
    Public blnfillPage As Boolean = False
    Public blnerase As Boolean = False
    Public blnselectionerase As Boolean = False
    Public blnZoneOCR As Boolean = False
    Public blnsetdvscan As Boolean = False
    Public blncustomname As Boolean = False
    Public blnIntializeDone As Boolean = False
    Dim blnupdating As Boolean = False
    Dim arrDest As New ArrayList
    Dim blnscanProf As Boolean = False
    Dim arrAdrTmplt As New ArrayList
    ''' <summary>
    ''' Unlike strAdrFoldername, this path ends in a backslash, so a file name can be appended
    ''' directly.
    ''' </summary>
    Dim strScanFolderName As String = System.IO.Path.GetTempPath() + "\Melranex\Scanner\"
    Dim strAdrFoldername As String = System.IO.Path.GetTempPath + "\Melranex\ADR"
    Dim dtADR As New System.Data.DataTable

    Dim iCurrtentPageID As Integer = -1
    Dim pkChangeid As Integer = 0
    Dim dslkp As New System.Data.DataSet
    Dim dsScan_Setting As New DataSet
    Dim blndonescanning As Boolean = False
    Dim dsscan As New DataSet
    Dim dtMaster As New DataTable
    Dim dtChild As New DataTable
    Dim dtChanges As New DataTable
    ''' <summary>
    ''' Public and created once per form instance, so outside code shares this imaging object.
    ''' </summary>
    Public oGdPictureImaging As GdPictureImaging = New GdPictureImaging
    Dim blnresponse As Boolean = False
    Dim arr As New ArrayList
    Dim blnmousedown As Boolean = False
    Public blnsetflnm As Boolean = False

    Private blntrvfilling As Boolean = False


End Class
