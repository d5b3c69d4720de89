Imports System.IO
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting

''' <summary>
''' The "Export as" button the list windows show under a grid (GrdPrint): its menu saves the
''' grid's rows as CSV, Excel (XLS, XLSX), PDF, HTML or text, or prints them, under a file name
''' starting from ExportFileName. ExpandAll expands grouped rows first; columnsToPrint (field names)
''' limits the columns.
''' </summary>
Public Class dvListExportas
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>The kinds of file the menu offers, with the filter of the save dialog.</summary>
    Friend Enum ExportType
        CSV
        XLS
        XLSX
        PDF
        HTML
        TXT
    End Enum

    Private Shared ReadOnly Filters As New Dictionary(Of ExportType, String) From {
        {ExportType.CSV, "CSV (*.csv)|*.csv"}, {ExportType.XLS, "Excel 97-2003 (*.xls)|*.xls"}, {ExportType.XLSX, "Excel (*.xlsx)|*.xlsx"},
        {ExportType.PDF, "PDF (*.pdf)|*.pdf"}, {ExportType.HTML, "HTML (*.html)|*.html"}, {ExportType.TXT, "Text (*.txt)|*.txt"}}

    Private WithEvents btnExport As DevExpress.XtraEditors.SimpleButton
    Private WithEvents mnuExport As ContextMenuStrip

    ''' <summary>The grid whose rows are exported or printed.</summary>
    Public Property GrdPrint As GridControl
    ''' <summary>The file name the save dialog proposes (without extension).</summary>
    Public Property ExportFileName As String = "Export"
    ''' <summary>Grouped rows are expanded before the export.</summary>
    Public Property ExpandAll As Boolean
    ''' <summary>The field names of the columns to export; Nothing exports the visible columns.</summary>
    Public Property columnsToPrint As ArrayList

    Public Sub New()
        btnExport = New DevExpress.XtraEditors.SimpleButton With {.Text = "Export As", .Dock = DockStyle.Fill}
        mnuExport = New ContextMenuStrip
        For Each type As ExportType In [Enum].GetValues(GetType(ExportType))
            mnuExport.Items.Add(Filters(type).Split("|"c)(0)).Tag = type
        Next
        mnuExport.Items.Add(New ToolStripSeparator)
        mnuExport.Items.Add("Print").Tag = "PRINT"
        Controls.Add(btnExport)
        Size = New Size(90, 24)
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExport.Click
        mnuExport.Show(btnExport, New Point(0, btnExport.Height))
    End Sub

    Private Sub mnuExport_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles mnuExport.ItemClicked
        Try
            If GrdPrint Is Nothing OrElse e.ClickedItem.Tag Is Nothing Then Exit Sub
            mnuExport.Close()
            If TypeOf e.ClickedItem.Tag Is String Then
                WithColumns(Sub() Link().ShowPreviewDialog())
                Exit Sub
            End If
            Dim type As ExportType = CType(e.ClickedItem.Tag, ExportType)
            Using dlg As New SaveFileDialog
                dlg.Filter = Filters(type)
                dlg.FileName = If(String.IsNullOrEmpty(ExportFileName), "Export", ExportFileName)
                If dlg.ShowDialog(FindForm) <> DialogResult.OK Then Exit Sub
                ExportTo(type, dlg.FileName)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Saves the grid's rows in the given kind of file.</summary>
    Friend Sub ExportTo(ByVal type As ExportType, ByVal strPath As String)
        WithColumns(Sub()
                        Dim ps As PrintingSystem = Link().PrintingSystem
                        Select Case type
                            Case ExportType.CSV : ps.ExportToCsv(strPath)
                            Case ExportType.XLS : ps.ExportToXls(strPath)
                            Case ExportType.XLSX : ps.ExportToXlsx(strPath)
                            Case ExportType.PDF : ps.ExportToPdf(strPath)
                            Case ExportType.HTML : ps.ExportToHtml(strPath)
                            Case ExportType.TXT : ps.ExportToText(strPath)
                        End Select
                    End Sub)
    End Sub

    Private Function Link() As PrintableComponentLink
        Dim lnk As New PrintableComponentLink(New PrintingSystem) With {.Component = GrdPrint}
        lnk.CreateDocument()
        Return lnk
    End Function

    ''' <summary>Runs an export with the groups expanded (ExpandAll) and only columnsToPrint shown, then restores the grid.</summary>
    Private Sub WithColumns(ByVal action As Action)
        Dim view As GridView = TryCast(GrdPrint.MainView, GridView)
        Dim hidden As New List(Of DevExpress.XtraGrid.Columns.GridColumn)
        Try
            If view IsNot Nothing Then
                If ExpandAll Then view.ExpandAllGroups()
                If columnsToPrint IsNot Nothing AndAlso columnsToPrint.Count > 0 Then
                    For Each col As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
                        If col.Visible AndAlso Not columnsToPrint.Contains(col.FieldName) Then
                            col.Visible = False
                            hidden.Add(col)
                        End If
                    Next
                End If
            End If
            action()
        Finally
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In hidden
                col.Visible = True
            Next
        End Try
    End Sub

End Class
