' Sets up the form, scales its profile properties control to the main module's scale factor, and
' releases designer components when disposed.
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports System.Xml.XPath

Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls


Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain


Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm


    Dim dtGrid As DataTable






    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the scale factor is applied to the control once the
        ' designer setup has finished.
        ProfileProperties1.ScaleFactor = MainModule.objMain.scaleFactor
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, and the Nothing check skips the
        ' case where no container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
