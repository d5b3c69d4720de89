' Designer half of a DevExpress XtraForm that declares form-level string and Boolean state and
' releases its component container on disposal.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraTab
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Class-level Dim fields are Private; only strProfID, strFlagName and blnAllVersion are Public
    ''' and settable by other code.
    ''' </summary>
    Dim blnUseDummyuser As Boolean
    Dim mode As String

    Dim strreportid As String 'Report ID

    Dim strsqlFilequery As String
    Dim strsqlFldrquery As String
    Public strProfID As String
    Dim strpropID As String
    Dim strDataType As String
    Public strFlagName As String
    Dim strSearchTextForVN As String
    Public blnAllVersion As Boolean
    Dim blnDC As Boolean
    Dim blnDP As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, and components stays Nothing when
        ' the designer added none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path so the form's own resources are still released.
        MyBase.Dispose(disposing)
    End Sub
End Class
