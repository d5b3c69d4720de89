' Declares the controls and state fields of a DevExpress form, as one part of a partial class, and
' releases the form's component container when the form is disposed. The grids, navigation items,
' tab pages, labels and custom controls are held in Friend WithEvents fields, so handlers declared
' with Handles clauses on them can bind to whatever object each field holds. The state fields are
' plain data with no logic here: two data sets, AD connection values, integer counters and flags.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports DevExpress.Utils.Menu

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmUsersAndGroups
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, not during finalization, and
        ' only if it was ever created; the Nothing check stops a NullReferenceException on a form
        ' that never needed one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs after the check in both cases, so the base form releases its own resources even
        ' when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object to one detaches any
    ''' Handles-bound handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents PanelControl6 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdConcADUser As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConcADUser As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl7 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdGroup As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroup As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvIndex As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl8 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdConcUser As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConcUser As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NbitemGroup As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemAdSettings As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemExtUsers As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemConcUser As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemCurrent As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemConnLog As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemGroups As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemConcurrentUser As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NbitemExternalUser As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XtraTabPageUserDefaults As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents nbItemUserDefaults As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents DvUserDefaults1 As dvUserDefaults.dvUserDefaults
    Friend WithEvents lblNormalUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNormalUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNormalADUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNormalADUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblExtUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblExtUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConcUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConcUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConcADUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConcADUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dlUser As dvListExportAs.dvListExportas
    Friend WithEvents dlADUser As dvListExportAs.dvListExportas
    Friend WithEvents dlExtUser As dvListExportAs.dvListExportas
    Friend WithEvents dlConcUser As dvListExportAs.dvListExportas
    Friend WithEvents dlConcADUser As dvListExportAs.dvListExportas
    Friend WithEvents dlGroup As dvListExportAs.dvListExportas
    Friend WithEvents NbitemLoginSetting As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents XtraTabPageLoginSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DvLoginAttempts1 As DVUser.dvLoginAttempts
    Friend WithEvents XtraTabPageUserLog As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents DvUserLog As DVUser.DVUserLog

#Region "Variiable and Properties"
    ''' <summary>
    ''' A class-level Dim is Private, so both data sets are visible only inside this class and stay
    ''' Nothing until some code assigns them.
    ''' </summary>
    Dim dsUsers, dsGroups As DataSet

    ''' <summary>
    ''' Public fields like this one and the AD values below can be read or overwritten by any
    ''' caller, with nothing here to check the values.
    ''' </summary>
    Public Show_Error As Boolean

    Private blnFirstAD As Boolean
    Public dtUserLog As DataTable
    Public ADEnable As Boolean
    Public ADDomain As String
    Public ADServer As String
    Public ADPort As String
    Public ADUser As String
    Public ADPassword As String

    ''' <summary>
    ''' Integer fields start at 0 until assigned, so a count read before it is set reports zero
    ''' rather than failing.
    ''' </summary>
    Private _NamedUser As Integer

    Private _ReadonlyUser As Integer

    Private _ExternalUser As Integer

    ''' <summary>
    ''' Boolean fields start as False until assigned.
    ''' </summary>
    Private _blnTrail As Boolean

    Private _KeyCount As Integer

    Private _RKeyCount As Integer

    Private _EKeyCount As Integer

    Private _ConKeyCount As Integer

    ''' <summary>
    ''' Starts as Nothing, so code that opens a connection with it depends on it being set first.
    ''' </summary>
    Private _ConnectionString As String

    Private blnShowUserDefaults As Boolean

#End Region

End Class
