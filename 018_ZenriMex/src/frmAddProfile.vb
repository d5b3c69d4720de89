' Declares the partial DevExpress form class with a profile name and description text box, two
' grids each with its own grid view, and a row of simple buttons. Each of the three constructors
' stores its arguments in fields before calling InitializeComponent, so those fields already hold
' their values when the designer code builds the controls. The remaining fields keep working state
' between event handlers: datasets and tables, array lists of old, new, added and removed entries,
' and repository editor items.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.DXErrorProvider

Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer's component container is disposed, and only on an explicit Dispose.
        ' During finalization (disposing False) managed components are left untouched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the XtraForm always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblProfile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtProfile As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDescr As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAvailProp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAssProp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCreateProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnprofmap As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btneditindex As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageService As DevExpress.Utils.ImageCollection
    Friend WithEvents ucAiCapture As AICapture.AICapture
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' Public, so code outside the form can read or set it directly.
    ''' </summary>
    Public STRPROFNM_final As String
    ''' <summary>
    ''' Created by its initializer, so it is an empty DataSet rather than Nothing before any
    ''' constructor body runs.
    ''' </summary>
    Dim dslkpstatic_Ext As New DataSet

#Region "Variable Declarations"
    ''' <summary>
    ''' Unlike the dataset above, this has no New and stays Nothing until it is assigned.
    ''' </summary>
    Dim dsProperty As DataSet
    Dim intSaveMode As Short

    Dim intLoop As Integer
    Dim strProfID As String
    ''' <summary>
    ''' Stays Nothing until assigned, so its length cannot be read before then.
    ''' </summary>
    Dim intPropSelectRows() As Integer
    Dim intAddMode As Short
    Dim intRemoveMode As Short
    Private rpiDate As RepositoryItemDateEdit
    Private rpiCombo1 As RepositoryItemComboBox
    Private repcmbedit_Ext As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private rpilkp As RepositoryItemLookUpEdit
    Private rpiSpnNum As RepositoryItemSpinEdit

    Dim intRowhndl As Short


    Dim blnhandle As Boolean
    ''' <summary>
    ''' These four lists have no New, so each is Nothing until code assigns it. By contrast,
    ''' delete_ExtRules and dt_removerow exist from construction.
    ''' </summary>
    Dim arrOld As ArrayList
    Dim arrNew As ArrayList
    Dim arrAdd As ArrayList
    Dim arrRmv As ArrayList

    Dim focusedcontrol As System.Windows.Forms.Control
    Dim arrOldMapid As ArrayList
    Dim arrNewMapid As ArrayList
    Dim arrRmvMapid As ArrayList
    Dim blnisliveprofile As Boolean = False

    Dim dcolProp As DataColumn
    Dim dtProp As DataTable
    Dim drowProp As DataRow
    Dim strPropID As String
    Dim strPropName As String
    Dim strDesc As String
    Dim strType As String
    Dim strField As String
    Dim strValue As String
    Dim strdependson As String 'PATCH_14APR_v11
    Dim strExterID As String
    Dim strpflag As String
    Dim blninherited As Boolean
    Dim blnMsgDisplay As Boolean
    Dim Org_profilename As String = ""
#End Region

    Public PropAdded As Boolean = False

#Region "Save Mode"
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' 0 -> New Document ; 1 -> Edit Document with Existing Profile; 2 -> New Doc with No Profile
    Public Sub New(ByVal intSaveMode As Short, Optional ByVal strProfID As String = "PF0000")
        ' Me. is required because the parameters share the field names. Without it, the assignment
        ' would write to the parameter itself and leave the field unchanged.
        Me.intSaveMode = intSaveMode
        ' When the caller omits the second argument, the default string in the signature is what
        ' gets stored.
        Me.strProfID = strProfID

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal blnMsg As Boolean)
        ' With this constructor intSaveMode keeps its default of zero, and strProfID stays
        ' Nothing.
        blnMsgDisplay = blnMsg

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "PATCH_22JAN_v11-Global Declations"
    ''Vars for rule verification 
    Dim delete_ExtRules As New ArrayList
    Dim dt_removerow As New ArrayList

    Dim strExtID As String
    Dim strRule As Object
    Dim strExtIds As String = ""
    Dim indexType As Boolean = False
    Dim lookUpField As String = ""
    Dim dvIndexID As String = ""
    Dim dependentOn As String = ""
    Dim extQuery As String = ""
    Dim dsnName As String = ""
    Dim colName As String = ""
    Dim indxRelation As String = ""
    'LIVE PROFILE
    Dim dtprofMap As New DataTable
    Dim dt_exttable As New DataTable
    ''' <summary>
    ''' Created inline and declared WithEvents, so any Handles clauses on it are bound as soon as
    ''' the form instance exists.
    ''' </summary>
    Private WithEvents lkpDependsOn As New RepositoryItemLookUpEdit
    Private dtDependsOn As DataTable
    ''' <summary>
    ''' Starts False, so any code guarded by this flag stays off unless the value is changed.
    ''' </summary>
    Private blnShowDependson As Boolean = False 'CONFIGURABLE DEPENDSON logic
#End Region
End Class
