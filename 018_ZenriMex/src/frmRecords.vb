Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' A record (a document declared a record of a record series, DOCUMENTTYPE 1): its name and
''' place, its record series and how long the series keeps it, the base date, who made it a record
''' and when; the document is viewed (a record is not edited) and, when several are handed over,
''' the others are gone through. Written from its caller, the task window's documents
''' (CallRecodsForm("S", 1, file id, the files, the row, their ids, False)).
''' </summary>
Public Class frmRecords
    Inherits XtraForm

    Private ReadOnly liFiles As New ArrayList
    Private intRow As Integer
    Private ReadOnly lblName As New LabelControl
    Private ReadOnly lblLocation As New LabelControl
    Friend ReadOnly lblSeries As New LabelControl
    Private ReadOnly lblSeriesDesc As New LabelControl
    Private ReadOnly lblRetention As New LabelControl
    Private ReadOnly lblBaseDate As New LabelControl
    Private ReadOnly lblAssigned As New LabelControl
    Friend ReadOnly btnView As New SimpleButton
    Friend ReadOnly btnPrevious As New SimpleButton
    Friend ReadOnly btnNext As New SimpleButton
    Private ReadOnly btnClose As New SimpleButton

    ''' <summary>
    ''' Shows the record strFileID (strMode "S": shown to read; intType 1: a record document). The
    ''' records liFileID (or dtFiles' FILEID column) are gone through from iRow; blnModal shows the
    ''' window as a dialog.
    ''' </summary>
    Public Shared Sub CallRecodsForm(ByVal strMode As String, ByVal intType As Integer, ByVal strFileID As String, ByVal dtFiles As DataTable,
                                     ByVal iRow As Integer, ByVal liFileID As ArrayList, ByVal blnModal As Boolean)
        Try
            Dim frm As New frmRecords
            If liFileID IsNot Nothing Then frm.liFiles.AddRange(liFileID)
            If frm.liFiles.Count = 0 AndAlso dtFiles IsNot Nothing Then
                For Each dr As DataRow In dtFiles.Rows
                    frm.liFiles.Add(dr("FILEID").ToString)
                Next
            End If
            If Not frm.liFiles.Contains(strFileID) Then frm.liFiles.Add(strFileID)
            frm.intRow = If(iRow >= 0 AndAlso iRow < frm.liFiles.Count AndAlso frm.liFiles(iRow).ToString = strFileID, iRow, frm.liFiles.IndexOf(strFileID))
            frm.ShowRecord()
            If blnModal Then
                frm.ShowDialog()
                frm.Dispose()
            Else
                frm.Show()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub New()
        Text = strDVTitleClient & " - Record"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(460, 240)
        Dim captions() As String = {"Document:", "Location:", "Record series:", "Description:", "Retention:", "Base date:", "Made a record:"}
        Dim values() As LabelControl = {lblName, lblLocation, lblSeries, lblSeriesDesc, lblRetention, lblBaseDate, lblAssigned}
        For i As Integer = 0 To values.Length - 1
            Dim lbl As New LabelControl With {.Text = captions(i)}
            lbl.SetBounds(12, 12 + i * 24, 100, 16)
            values(i).AutoSizeMode = LabelAutoSizeMode.None
            values(i).SetBounds(118, 12 + i * 24, 330, 16)
            Controls.AddRange(New Control() {lbl, values(i)})
        Next
        btnView.Text = "View"
        btnView.SetBounds(12, 204, 75, 24)
        btnPrevious.Text = "< Previous"
        btnPrevious.SetBounds(180, 204, 85, 24)
        btnNext.Text = "Next >"
        btnNext.SetBounds(271, 204, 85, 24)
        btnClose.Text = "Close"
        btnClose.DialogResult = DialogResult.Cancel
        btnClose.SetBounds(373, 204, 75, 24)
        Controls.AddRange(New Control() {btnView, btnPrevious, btnNext, btnClose})
        CancelButton = btnClose
        AddHandler btnView.Click, AddressOf btnView_Click
        AddHandler btnPrevious.Click, Sub()
                                          intRow -= 1
                                          ShowRecord()
                                      End Sub
        AddHandler btnNext.Click, Sub()
                                      intRow += 1
                                      ShowRecord()
                                  End Sub
        AddHandler btnClose.Click, Sub() Close()
    End Sub

    Private ReadOnly Property CurrentFileID As String
        Get
            Return If(intRow >= 0 AndAlso intRow < liFiles.Count, liFiles(intRow).ToString, "")
        End Get
    End Property

    ''' <summary>The record of the current row: the document, its series and retention (RTNFILERECORD, RTNRECORDSERIES).</summary>
    Friend Sub ShowRecord()
        btnPrevious.Enabled = intRow > 0
        btnNext.Enabled = intRow < liFiles.Count - 1
        For Each lbl As LabelControl In New LabelControl() {lblName, lblLocation, lblSeries, lblSeriesDesc, lblRetention, lblBaseDate, lblAssigned}
            lbl.Text = ""
        Next
        Dim strFileID As String = CurrentFileID
        If strFileID = "" Then Exit Sub
        Dim arrPath() As String = GetPath(strFileID, "N").Split(">"c)
        If arrPath.Length > 1 Then
            lblName.Text = IO.Path.GetFileName(arrPath(1))
            lblLocation.Text = IO.Path.GetDirectoryName(arrPath(1))
        End If
        Dim dt As DataTable = objDB.cmdDataTable("SELECT S.SERIESTITLE, S.SERIESDESC, S.YEARLABEL, S.BASEDATELABEL, R.BASEDATE, R.ASSIGNEDDATE, U.FULLNAME " &
                                                 "FROM RTNFILERECORD R LEFT JOIN RTNRECORDSERIES S ON S.SERIESID = R.SERIESID LEFT JOIN USERMASTER U ON U.USERID = R.ASSIGNEDBY WHERE R.FILEID = @FID",
                                                 New ArrayList From {"FID"}, New ArrayList From {strFileID})
        btnView.Enabled = True
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        lblSeries.Text = Convert.ToString(dr("SERIESTITLE"))
        lblSeriesDesc.Text = Convert.ToString(dr("SERIESDESC"))
        lblRetention.Text = Convert.ToString(dr("YEARLABEL"))
        lblBaseDate.Text = If(IsDBNull(dr("BASEDATE")), "", CDate(dr("BASEDATE")).ToShortDateString) & If(Convert.ToString(dr("BASEDATELABEL")) = "", "", " (" & Convert.ToString(dr("BASEDATELABEL")) & ")")
        lblAssigned.Text = If(IsDBNull(dr("ASSIGNEDDATE")), "", CDate(dr("ASSIGNEDDATE")).ToShortDateString) & If(Convert.ToString(dr("FULLNAME")) = "", "", ", " & Convert.ToString(dr("FULLNAME")))
        Text = strDVTitleClient & " - " & lblName.Text
    End Sub

    ''' <summary>The record's document is opened to read.</summary>
    Private Sub btnView_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CurrentFileID = "" Then Exit Sub
            WaitCursor()
            FileOpenCommon(CurrentFileID, lblName.Text, False, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

End Class
