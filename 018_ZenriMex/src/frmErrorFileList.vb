Imports DevExpress.XtraEditors

''' <summary>
''' Lists the files and folders an operation left undone, each with the reason (the NAME and
''' DESCRIPTION rows of NotDoneFileFolderTable). Shown after an import, a paste or a filing.
''' </summary>
Public Class frmErrorFileList
    Inherits XtraForm

    Friend WithEvents gdList As New DevExpress.XtraGrid.GridControl
    Friend WithEvents gvList As New DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblInfo As New LabelControl
    Friend WithEvents cmdClose As New SimpleButton
    Private ReadOnly dtList As DataTable

    ''' <summary>blnNotDone: the rows were not done (the caption says so); else they are only listed.</summary>
    Public Sub New(ByVal dtList As DataTable, ByVal blnNotDone As Boolean)
        Me.dtList = dtList
        Text = strDVTitleClient
        StartPosition = FormStartPosition.CenterScreen
        MinimizeBox = False
        ClientSize = New Size(620, 360)
        lblInfo.Text = If(blnNotDone, "These items could not be processed:", "")
        lblInfo.SetBounds(10, 10, 600, 16)
        gdList.MainView = gvList
        gvList.GridControl = gdList
        gdList.SetBounds(10, 32, 600, 286)
        gdList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        cmdClose.Text = "&Close"
        cmdClose.DialogResult = DialogResult.OK
        cmdClose.SetBounds(525, 326, 85, 25)
        cmdClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Controls.AddRange(New Control() {lblInfo, gdList, cmdClose})
        AcceptButton = cmdClose
        CancelButton = cmdClose
    End Sub

    Private Sub frmErrorFileList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            gdList.DataSource = dtList
            gvList.PopulateColumns()
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvList.Columns
                Dim dc As DataColumn = dtList.Columns(col.FieldName)
                If dc IsNot Nothing AndAlso dc.Caption <> "" Then col.Caption = dc.Caption
            Next
            gvList.OptionsBehavior.Editable = False
            gvList.OptionsView.ShowGroupPanel = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
