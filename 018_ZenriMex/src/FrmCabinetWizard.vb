' Declares the fields of a DevExpress XtraForm: check boxes, a lookup, a picture box, hyperlinks,
' a popup menu with bar buttons and spin editors, a spell checker, plus Boolean flags and a
' string. The class is marked DesignerGenerated and Partial, and none of these fields is set or
' read in the code shown.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Controls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, any handler that names one in a Handles clause is
    ''' attached when the field is assigned and detached if the field is reassigned.
    ''' </summary>
    Friend WithEvents chkAssignFlag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents chkWFCompleteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFCancelE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAssignFlagE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiateE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupFolderTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lnkChangeIconFolder As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PictIconFolder As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hylClearIcon As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents chkDisplayProf As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlDocID As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' The popup menu and the bar items belong to a BarManager and do nothing until a manager holds
    ''' them.
    ''' </summary>
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnCabinetname As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TbtnFirstFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnIncrCntr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtndecrCntr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    ''' <summary>
    ''' The four dock controls are the edges of the form where the BarManager places its bars.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tbtncounter As DevExpress.XtraBars.BarEditItem
    ''' <summary>
    ''' Repository items hold editor settings rather than being visible controls, so they show only
    ''' when a BarEditItem or grid column points to them.
    ''' </summary>
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents DvDocID1 As dvDocID.dvDocID
    Friend WithEvents txtUserEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSharedSpace As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSharedSpaceE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker

    ''' <summary>
    ''' A plain Dim at class level is Private, and each of these Boolean flags starts as False.
    ''' </summary>
    Dim blnwf As Boolean
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiDefaultSec As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim blnClickUser As Boolean
    Dim blnclbxOtherRight As Boolean
    Dim blnclbxRight As Boolean
    Dim blnDC As Boolean
    Dim blnDP As Boolean

    ''' <summary>
    ''' This stays Nothing until some code assigns it.
    ''' </summary>
    Private _IconType As String

End Class
