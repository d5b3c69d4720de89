' Declares the form's constructors, its disposal and the datasets, tables, labels and flags that
' its methods share; the row-taking constructor stores the row, its ID as text and the viewer flag
' before the designer controls are built.
Imports ZenriMex
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Form level Variable Declarations"
    Public arr As ArrayList = New ArrayList()
    Dim dsUser As DataSet = New DataSet()
    Dim blnlkup As Boolean = False
    Dim dsProp As New DataSet
    Dim dslkp As New DataSet
    Dim dtRight As New DataTable("Fileright")
    Dim dtfolprof As New DataTable


#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' A Nothing row throws NullReferenceException and a DBNull ID makes CStr throw
    ''' InvalidCastException, both before any control exists; frmviewer defaults to False.
    ''' </summary>
    Public Sub New(ByVal dtRow As DataRow, Optional ByVal frmviewer As Boolean = False)
        MyBase.New()
        drObj = dtRow

        strFileFolderID = CStr(drObj("ID"))
        blnfromviewer = frmviewer
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose (disposing True), since
        ' finalizer calls must not touch other managed objects.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

#Region "Global variables"
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet
    Dim blnClose As Boolean = False
    Dim blnVersionNote As Boolean = False
    Dim blndefa As Boolean = False
    Dim lblacd As New Label
    Dim lblmod As New Label
    Dim blnRight As Boolean = False
    Dim strVersionOwner As String = ""
    Dim Prop As New DataTable()
    Dim StrDelete As String = ""
    Dim strtempuserid As String = ""
    Dim blnCCSet As Boolean = False
#End Region

End Class
End Namespace
