' Holds the search form's state and its constructor. The constructor splits the given path on ">"
' into strSearchPath, keeps the edit and refine flags, and builds the columns of dtSearchProfile,
' which must exist before any filter rows are added to it. Dispose frees the designer components
' and then the base form.
Option Strict On

Imports DevExpress.XtraEditors.Controls
Imports MelranexBL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils.Drawing

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


#Region "   variables   "
    Public PS_DOCID As String = ""
    Public STRERR As String = "-9999"
    Dim iMaxSrchResult As Integer = 500

    Dim blnabortsrch As Boolean = False

    Friend dtSearchProfile As New DataTable
    Dim dtdate As New DataTable
    Friend WithEvents btnSelect1 As New SimpleButton
    Dim dsProfProp As New DataSet
    Dim dsSearch As New DataSet

    Dim blnFilePropVal As Boolean = False
    Dim blnProfProp As Boolean = False
    Dim blnFileVer As Boolean = False
    Friend strSearchPath(2) As String
    Friend strCheckoutby As String = ""
    Friend strDateCond As String = ""
    Dim dsPropertySearch As New DataSet
    Dim strSearchQuery As String = ""
    Public strOwnerID As String = ""
    Dim strSearchFileText As String = ""
    Dim blnLinqProfile As Boolean = False
    Dim blnContentSearch As String = CStr(False)
    Dim dsusergroup As New DataSet
    Friend blnShowRetentionRecords As Boolean = False
    'Object of the Search Class
    Dim objclssearch As New Search
    Dim blnShowAllAnyway As Boolean = False

#End Region

    Public Sub New(ByVal SearchPath As String, ByVal blnedit As Boolean, ByVal blnrefine As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Split replaces the three-element array declared above with one sized to the path, so
        ' "A>B>C>D" yields four entries and a path without ">" yields one.
        strSearchPath = SearchPath.ToString().Split(CChar(">"))
        strSearchQuery = ""
        'Whether the popup window  is in edit mode
        Me.blnedit = blnedit
        Me.blnrefine = blnrefine

        'Create datatable for retrieving the search filters setied by the user
        dtSearchProfile.Columns.Add("CONDITION", Type.GetType("System.String"))
        ' Every filter row keeps its parts as strings, so values are compared as text unless they
        ' are converted using the DATATYPE column.
        dtSearchProfile.Columns.Add("PROFILENAME", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("PROPERTYNAME", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("CRITERIA", Type.GetType("System.String"))

        dtSearchProfile.Columns.Add("PROPERTYVALUE", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("DATATYPE", Type.GetType("System.String"))
        ' REMOVE is typed Object rather than String, so the cell can hold a value of any type.
        dtSearchProfile.Columns.Add("REMOVE", Type.GetType("System.Object"))

        ' With IsFloatValue set to False, the date spin editor accepts whole numbers only.
        repdatespinedit.IsFloatValue = False
    End Sub


    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are freed only on an explicit dispose, not from a finalizer, while the base
        ' Dispose below runs in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


End Class
