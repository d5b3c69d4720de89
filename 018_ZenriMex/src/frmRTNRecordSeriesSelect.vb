' Shows the record series from RTNGETRECORDSERIES as a parent/child tree keyed by SERIESID and
' SERIESPARENTID. It captions the title and description columns and hides the other listed fields.
' Only the first table of the result is bound, and the dataset is not kept after loading.
Imports DevExpress.XtraTreeList
Imports DVCommon

Public Class frmRTNRecordSeriesSelect

    Private Sub frmRTNRecordSeriesSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_RecordSeries()
    End Sub

    Private Sub Load_RecordSeries()
        Try
            Dim dsTmp As New DataSet
            ' Fresh shared parameter lists keep values from earlier calls out of this query.
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("SERIESID")
            arrValue.Add(0)
            objDB.storeProcedureDataset("RTNGETRECORDSERIES", dsTmp, arrParam, arrValue, Nothing, Nothing)

            trvRecordSeries.DataSource = dsTmp.Tables(0)
            trvRecordSeries.ParentFieldName = "SERIESPARENTID"
            trvRecordSeries.KeyFieldName = "SERIESID"
            ' This result is expected to also carry BASEDATETYPE and PROPERTYID; if any column
            ' lookup throws, the remaining settings are skipped and the error is logged.
            trvRecordSeries.Columns("DURATIONTYPE").Visible = False
            trvRecordSeries.Columns("SERIESTITLE").Caption = "Record Series Title"
            trvRecordSeries.Columns("SERIESDESC").Caption = "Record Series Description"
            trvRecordSeries.Columns("DURATION").Visible = False
            trvRecordSeries.Columns("BASEDATEREQUIRED").Visible = False
            trvRecordSeries.Columns("BASEDATELABEL").Visible = False
            trvRecordSeries.Columns("ALLOWBASEDATECHANGE").Visible = False
            trvRecordSeries.Columns("BASEDATETYPE").Visible = False
            trvRecordSeries.Columns("PROPERTYID").Visible = False
            trvRecordSeries.Columns("SERIESDESC").Visible = False
            trvRecordSeries.Columns("YEARLABEL").Visible = False
            arrValue = Nothing
            arrValue = Nothing
            dsTmp.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


End Class
