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


    Dim rpilookupedit As New RepositoryItemLookUpEdit

    Dim dtGrid As DataTable



    Dim RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Field initializers run before the constructor body, so this connection string is built from
    ''' MainModule's server, name and password when the form is created. Those values must be set
    ''' before any instance is made, and later changes are not picked up by an open dialog.
    ''' </summary>
    Dim connectionStringSize As String = GetSQLConnectionStringBuilder(MainModule.strDBServerName, "docsvault", MainModule.dbPwd, MainModule.dbName, "True", "True", Nothing, CStr(0), "True")


    ''' <summary>
    ''' Bound once per instance to this form's DisplaySize, so calls through the delegate act on
    ''' this dialog's fields.
    ''' </summary>
    Dim display As Display_Size = AddressOf DisplaySize

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, which builds the designer controls; before it,
        ' ProfileProperties1 would not exist yet.
        ProfileProperties1.ScaleFactor = MainModule.objMain.scaleFactor
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization.
        ' The container is Nothing when the designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always called, even when disposing is False, so the base form still releases its window
        ' handle.
        MyBase.Dispose(disposing)
    End Sub

End Class
