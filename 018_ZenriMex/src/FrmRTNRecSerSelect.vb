' Loads the record series from RTNGETRECORDSERIES into a parent/child tree and lets the user pick
' one by double-clicking. On load the form binds the results, arranges the columns and builds the
' holder table dtRecordSeries. A double-click copies the focused series into dtRecordSeries, hides
' the form and sets DialogResult to OK, so the caller reads that table after an OK result. Errors
' are logged and shown only when show_error is set.
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DVCommon

Public Class FrmRTNRecSerSelect
    ''' <summary>
    ''' Keeps the loaded rows so the double-click handler can look up the focused series by
    ''' SERIESID.
    ''' </summary>
    Dim dsRecSeries As New System.Data.DataSet
    ''' <summary>
    ''' The dialog's result: after a successful pick it holds exactly one row, the chosen series.
    ''' </summary>
    Public dtRecordSeries As New System.Data.DataTable

    Private Sub FrmRTNRecSerSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FillRecordSeriesTree()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub FillRecordSeriesTree()
        Try
            ' The parameter lists are shared, so fresh lists keep names and values from earlier
            ' calls out of this one.
            arrParam = New ArrayList
            arrValue = New ArrayList

            arrParam.Add("SERIESID")
            arrValue.Add(0)

            objDB.storeProcedureDataset("RTNGETRECORDSERIES",
                                        dsRecSeries, arrParam, arrValue, "RECORDSERIES", Nothing)

            trvRecordSeries.DataSource = dsRecSeries.Tables("RECORDSERIES")
            ' Nesting comes from matching each row's SERIESPARENTID to another row's SERIESID.
            trvRecordSeries.ParentFieldName = "SERIESPARENTID"
            trvRecordSeries.KeyFieldName = "SERIESID"

            RTNTreeSettings()

            ' Built only if loading succeeds; otherwise dtRecordSeries stays the column-less table
            ' from its declaration.
            dtRecordSeries = createTableRS()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub RTNTreeSettings()
        Try
            ' If any lookup below throws, the remaining settings are skipped and the error is
            ' logged.
            trvRecordSeries.Columns("BASEDATEREQUIRED").Visible = False
            trvRecordSeries.Columns("BASEDATELABEL").Visible = False
            trvRecordSeries.Columns("DURATIONTYPE").Visible = False
            trvRecordSeries.Columns("ALLOWBASEDATECHANGE").Visible = False
            trvRecordSeries.Columns("SERIESTITLE").VisibleIndex = 1
            trvRecordSeries.Columns("DURATION").VisibleIndex = 2
            trvRecordSeries.Columns("YEARLABEL").VisibleIndex = 3
            trvRecordSeries.Columns("SERIESDESC").VisibleIndex = 4
            trvRecordSeries.Columns("SERIESTITLE").Caption = "Title"
            trvRecordSeries.Columns("SERIESDESC").Caption = "Description"
            trvRecordSeries.Columns("DURATION").Caption = "Time"
            trvRecordSeries.Columns("YEARLABEL").Caption = "Duration"
            ' Widths are shares of the tree's current width, 99 percent in total, rounded by CInt;
            ' a 500-pixel tree gives 150, 35, 110 and 200.
            trvRecordSeries.Columns("SERIESTITLE").Width = CInt((trvRecordSeries.Width * 30) / 100)
            trvRecordSeries.Columns("DURATION").Width = CInt((trvRecordSeries.Width * 7) / 100)
            trvRecordSeries.Columns("YEARLABEL").Width = CInt((trvRecordSeries.Width * 22) / 100)
            trvRecordSeries.Columns("SERIESDESC").Width = CInt((trvRecordSeries.Width * 40) / 100)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The ten columns match, in order, the values ReturnSeletedRecords passes by position to
    ''' Rows.Add, so the two must change together.
    ''' </summary>
    Private Function createTableRS() As DataTable
        Try
            Dim dtTable As New DataTable("RCDSERIES")

            Dim dcSeriesArray(10) As DataColumn

            dcSeriesArray(0) = New DataColumn("SERIESID", System.Type.GetType("System.String"))
            dcSeriesArray(1) = New DataColumn("SERIESPARENTID", System.Type.GetType("System.String"))
            dcSeriesArray(2) = New DataColumn("SERIESTITLE", System.Type.GetType("System.String"))
            dcSeriesArray(3) = New DataColumn("SERIESDESC", System.Type.GetType("System.String"))
            dcSeriesArray(4) = New DataColumn("DURATIONTYPE", System.Type.GetType("System.String"))
            dcSeriesArray(5) = New DataColumn("DURATION", System.Type.GetType("System.Int16"))
            dcSeriesArray(6) = New DataColumn("BASEDATEREQUIRED", System.Type.GetType("System.Boolean"))
            dcSeriesArray(7) = New DataColumn("BASEDATELABEL", System.Type.GetType("System.String"))
            dcSeriesArray(8) = New DataColumn("YEARLABEL", System.Type.GetType("System.String"))
            dcSeriesArray(9) = New DataColumn("ALLOWBASEDATECHANGE", System.Type.GetType("System.Boolean"))
            dtTable.Columns.AddRange(dcSeriesArray)
            Return dtTable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return Nothing
    End Function

    Private Sub trvRecordSeries_DoubleClick(sender As Object, e As EventArgs) Handles trvRecordSeries.DoubleClick
        Try
            If ReturnSeletedRecords() Then
                Me.Visible = False
                ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK
                ' to the caller.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Function ReturnSeletedRecords() As Boolean
        Try
            If Not trvRecordSeries.FocusedNode Is Nothing Then
                Dim dtView() As DataRow
                ' The key is quoted, so SERIESID is matched as text; a focused SERIESID of 12
                ' gives the filter SERIESID= '12'.
                dtView = dsRecSeries.Tables("RECORDSERIES").Select(String.Format("SERIESID= '{0}'", trvRecordSeries.FocusedNode("SERIESID")))
                dtRecordSeries.Rows.Clear()
                ' If no row matched, dtView(0) throws, the catch logs it, and returning False
                ' leaves the dialog open.
                dtRecordSeries.Rows.Add(dtView(0)("SERIESID"), dtView(0)("SERIESPARENTID"), dtView(0)("SERIESTITLE"), dtView(0)("SERIESDESC"),
                                        dtView(0)("DURATIONTYPE"), dtView(0)("DURATION"), dtView(0)("BASEDATEREQUIRED"), dtView(0)("BASEDATELABEL"),
                                        dtView(0)("YEARLABEL"), dtView(0)("ALLOWBASEDATECHANGE"))
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
End Class
