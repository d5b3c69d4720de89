' Holds part of a DevExpress XtraForm's declarations: the editor, grid-view and button controls
' placed on it, plus the string, flag, counter and DataSet fields that its other partial parts
' share as form-level state. No code runs here, and every field keeps its language default until
' other code assigns it.
Imports DevExpress.Pdf
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports MelranexBL
Imports DVCommon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DVUser
Imports dvListExportAs
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList

Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid


Imports DevExpress.XtraEditors.ButtonsPanelControl


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents so that handlers elsewhere in the class can attach to them
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdIconOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hypAddRemove As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdIconClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtGen_Notes As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblGen_Notes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSharedSpace As DevExpress.XtraEditors.CheckEdit

    ''' <summary>
    ''' Strings such as this start as Nothing, so code reading them must not assume an empty string
    ''' before one is assigned.
    ''' </summary>
    Private TemplateID As String

    Private blnclbxOtherRight As Boolean

    Private strFormMode As String
    Private strFolderTemplateID As String
    Private strFolderID As String

    Private intID As Integer
    Private blnApplyAllFolder As Boolean

    Private blnhandle As Boolean
    ''' <summary>
    ''' Int16 holds only -32768 to 32767, and under default checked arithmetic, adding 1 to 32767
    ''' throws an OverflowException.
    ''' </summary>
    Private inthandle As Int16
    ''' <summary>
    ''' Without WithEvents, handlers for these two combo box repository items must be attached with
    ''' AddHandler.
    ''' </summary>
    Private rpiCmbt As RepositoryItemComboBox
    Private rpiCmbs As RepositoryItemComboBox
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    ''' <summary>
    ''' This and dsIcon start as Nothing, so members using them need them assigned first.
    ''' </summary>
    Private dsFileright As DataSet
    Private blnclbxRight As Boolean
    Private blnOwnerChange As Boolean
    Private blnClickUser As Boolean
    Private blnSecurity As Boolean
    Private blnRight As Boolean
#Region "Column Chooser"

    ''' <summary>
    ''' These flags, like the other Boolean fields here, start False.
    ''' </summary>
    Private blnDP As Boolean
    Private blnCCSet As Boolean
    Private blnDC As Boolean
    Private blnColoumnChoser As Boolean

#End Region
    Private strFileFolderID As String
    Private iconType As String
    Private dsIcon As DataSet
    Private blnRestriction As Boolean

End Class
