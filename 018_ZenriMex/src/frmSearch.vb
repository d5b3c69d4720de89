' Holds the state of a DevExpress search form. It has flags that record which caller opened it,
' and criteria strings for created date, modified date and text in file. It also has in-grid
' repository editors, the controls of the free-text, profile-property and advanced search panels,
' and start and end date fields. Every member here is a field. The repository items are built with
' New as part of construction, while the WithEvents control fields are only declared. A Handles
' clause on any method binds to whichever instance such a field holds, and it rebinds whenever the
' field is reassigned.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils.Win
Imports MelranexBL
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm
    Private ShowPanel As DisplayPnl
    ''' <summary>
    ''' These Boolean flags start False until a caller sets them. Friend or Public access lets other
    ''' classes in the program set them before showing the form.
    ''' </summary>
    Friend blnFromReport As Boolean
    Public blnFromProfileSearch As Boolean
    Public blnFromNewTabSearch As Boolean
    ''' <summary>
    ''' These Public criteria strings start as Nothing, not an empty string, so any code that reads
    ''' them must allow for Nothing.
    ''' </summary>
    Public PS_CRDTCRITERIA As String
    Public PS_CRDTVALUE As String
    Public PS_MDDTCRITERIA As String
    Public PS_MDDTVALUE As String
    Public PS_TEXTINFILE As String
    Public blnNamePathRequired As Boolean
    Friend strreportid As String

#Region " Construction Code "
    ''' <summary>
    ''' Each repository item here exists as soon as the form is constructed, so a grid column can
    ''' take one as its editor at any later point. WithEvents lets its events be handled by name.
    ''' </summary>
    Private WithEvents repCondition As New RepositoryItemLookUpEdit
    Private WithEvents repCriteria As New RepositoryItemLookUpEdit
    Private WithEvents replkupProfile As New RepositoryItemLookUpEdit 'Handles replkupProfile.EditValueChanged

    Private WithEvents reppicremove As New RepositoryItemPictureEdit 'Handles reppicremove.Click
    Private WithEvents repdateedit As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private WithEvents repdateLookupedit As New RepositoryItemLookUpEdit
    Private WithEvents repdatespinedit As New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    ''' <summary>
    ''' These hold query text and stay Nothing until something assigns them.
    ''' </summary>
    Dim strsqlFilequery As String
    Dim strsqlFldrquery As String
    Friend WithEvents pnlAdvSearch As DevExpress.XtraEditors.PanelControl
    Public strFlagName As String
#End Region
    Public blnSaveSearchExecute As Boolean
    Friend WithEvents cmdGlobalClose As DevExpress.XtraEditors.SimpleButton '***CR clientenhancement5.1_Add 'Global Close' Button in Advance Search.
    Friend blnFreeSearch As Boolean '***CR clientenhancement5.1_Save searchtext in Free Text search. 
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkProfileSearch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbsearchfor As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtFreeTextSearch As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents chkTextField As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkContent As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnFreeTextSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents HlnkAdvSearch As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents pnlFreeTextSearch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents btnAdvSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSimSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlProfileSearch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdProfilePropSearch As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfPropSearch As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents rdgProfileProp As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnAddPropCond As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkcrntfolder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents imgColUserGroup As DevExpress.Utils.ImageCollection
    ''' <summary>
    ''' Friend flags start False until something sets them.
    ''' </summary>
    Friend blnedit As Boolean
    Friend blnrefine As Boolean
    Private strSearchTextForVN As String
    Friend WithEvents chkArchive As DevExpress.XtraEditors.CheckEdit
    Public strSearchFolderQuery As String
    Public blnSaveSearch As Boolean
    Public strProfID As String
    Private strpropID As String
    Private strDataType As String
    ''' <summary>
    ''' Typed as the base RepositoryItem, so it can hold a lookup, date, spin or any other
    ''' repository editor kind.
    ''' </summary>
    Private cmbTemp As DevExpress.XtraEditors.Repository.RepositoryItem
    ''' <summary>
    ''' This is a second GridView reference alongside gvProfPropSearch. It stays Nothing until
    ''' assigned.
    ''' </summary>
    Private gvProfile1 As GridView
    ''' <summary>
    ''' As an Int16, this holds only values from -32768 to 32767. A checked conversion of a larger
    ''' number throws OverflowException.
    ''' </summary>
    Private intSSno As Int16
    Private strContentSearch As String
    Private blnMostRecVer As Boolean
    Private blnDateSearch As Boolean
    Private blnSizeSearch As Boolean
    Private blnProfPropSearch As Boolean
    Public blnAllVersion As Boolean
    Private blnImgShow As Boolean
    ''' <summary>
    ''' This is a Public DataTable, Nothing until something assigns one. Callers outside the class
    ''' can read or replace it.
    ''' </summary>
    Public dtSearchTab As DataTable
    Friend myClsGrid As clsGrid
    ''' <summary>
    ''' This stays Nothing until a DataSet is assigned, so any read of its tables before then fails.
    ''' </summary>
    Private dsFlag As DataSet
    Private strContentSearchQuery As String

    '*************CR clientenhancment5.1_see more search result button-start
    Private objfrmSearchWaitForm As frmSearchWaitForm
    '*************CR clientenhancment5.1_see more search result button-end

    Private iWeekInterval As Integer
    ''' <summary>
    ''' Date is a value type, so these four fields start at its minimum value rather than Nothing. A
    ''' check for an unset range must compare against that default.
    ''' </summary>
    Private dtStartDate As Date
    Private dtEndDate As Date
    Private dtStartDate_1 As Date
    Private dtEndDate_1 As Date

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These designer controls are only declared here. They are Nothing until the designer
    ''' initialization code creates them, so they cannot be used before that runs.
    ''' </summary>
    Friend WithEvents grpSearchOpt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpSearchText As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblLine As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbkFileName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbkDescription As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbkInsideFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbkversionnote As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rdoVersion As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblLookin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOwner As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnEdit As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cbkDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoDate As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdDateMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents rdoDays As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblFrom As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblthru As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDaysTitle As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' WithEvents lets handlers bind to this label by name, and any reassignment rebinds them to
    ''' the new instance.
    ''' </summary>
    Friend WithEvents lbldays As DevExpress.XtraEditors.LabelControl

End Class
