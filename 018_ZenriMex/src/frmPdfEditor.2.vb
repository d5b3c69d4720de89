' Part of the PDF editor form. The constructor stores the file path and ids, then restores the
' window's size and position from a shared comma-separated setting before the controls are built.
' The reorder handler saves the open document to its path, passes that path to a page-reorder
' dialog, and reloads the file when the dialog returns OK.
Imports DevExpress.XtraEditors.Controls
Imports System.IO.MemoryMappedFiles
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents StampItem As DevExpress.XtraBars.BarButtonItem
    Private WithEvents StampsubItemStatic As DevExpress.XtraBars.BarSubItem
    Private WithEvents StampsubItemDynamic As DevExpress.XtraBars.BarSubItem


    Public Sub New(ByVal strfleid As String, ByVal strflname As String, Optional ByVal blnLink As Boolean = False, Optional ByVal strfleIdLnk As String = "")
        strfladrs = strflname
        strFullParentIDPath = strfleid
        blnIsLink = blnLink
        strFullParentIDPathLnk = strfleIdLnk
        ' A blank setting becomes five zeros, so Split always yields the five fields read below.
        If (DVCommon.SharedMMF.strDVVariables.PDFEDITORSIZE = "") Then
            DVCommon.SharedMMF.strDVVariables.PDFEDITORSIZE = "0,0,0,0,0"
        End If
        Dim res As String() = DVCommon.SharedMMF.strDVVariables.PDFEDITORSIZE.Split(",")
        ' Fields are width, height, x, y and a flag. For example, "800,600,10,20,0" gives a normal
        ' 800x600 window at (10,20), while "0,0,0,0,0" opens maximized.
        If res(4) = 1 OrElse (res(0) = 0 And res(1) = 0) Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
            Me.Size = New Size(res(0), res(1))
            Me.Location = New Point(res(2), res(3))
        End If
        Application.DoEvents()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property IsOpenFromExplorer() As Boolean
        Get
            Return _IsOpenFromExplorer
        End Get
        Set(ByVal value As Boolean)
            _IsOpenFromExplorer = value
        End Set
    End Property

    Private Sub btnreorder_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles btnreorder.ItemClick, tbtnReorder.ItemClick

        Try
            ' Saving first means the dialog, which gets only the path, reorders the current edits.
            Me.AxVSPDFEdit1.SaveEx(strfladrs, VSPDFEditorX.TxVSPDFSaveMode.sm_Default)
            Dim frm2 As New frmPDFReorderAdv(strfladrs, False)

            If frm2.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The file now has its pages in the new order; the editor shows it again.
                Me.AxVSPDFEdit1.Load(strfladrs, "")
            End If
            frm2.Dispose()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
End Class
