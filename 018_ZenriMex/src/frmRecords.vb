Imports DevExpress.XtraEditors

''' <summary>
''' A record of the records management (a document of a record series, DOCUMENTTYPE 1), as the
''' task's documents open it: the document, its series and how long its records are kept, who made
''' it a record and when, and its base date, which the user may set where the series asks for one
''' and lets it change. With more documents (liFileID) Previous and Next go through them.
''' </summary>
Public Class frmRecords
    Inherits XtraForm

    Friend WithEvents lblDetails As New LabelControl
    Friend WithEvents lblBaseDate As New LabelControl
    Friend WithEvents dtBaseDate As New DateEdit
    Friend WithEvents cmdOpen As New SimpleButton
    Friend WithEvents cmdPrevious As New SimpleButton
    Friend WithEvents cmdNext As New SimpleButton
    Friend WithEvents cmdOK As New SimpleButton
    Friend WithEvents cmdClose As New SimpleButton
    Private ReadOnly lstIds As New List(Of String)
    Private intIndex As Integer
    Private strShownId As String = ""

    ''' <summary>
    ''' Shows the record of strFileID, one of liFileID (at iRow); strMode "S" shows it, intKind 1
    ''' is a document; dtFiles holds the same ids (FILEID) and blnModeless shows it without waiting.
    ''' </summary>
    Public Shared Sub CallRecodsForm(ByVal strMode As String, ByVal intKind As Integer, ByVal strFileID As String, ByVal dtFiles As DataTable, ByVal iRow As Integer, ByVal liFileID As ArrayList, ByVal blnModeless As Boolean)
        Dim frm As New frmRecords(strFileID, liFileID, iRow)
        If blnModeless Then
            frm.Show(objMain)
        Else
            frm.ShowDialog(objMain)
            frm.Dispose()
        End If
    End Sub

    Public Sub New(ByVal strFileID As String, ByVal liFileID As ArrayList, ByVal iRow As Integer)
        If liFileID IsNot Nothing Then
            For Each o As Object In liFileID
                lstIds.Add(IO.Path.GetFileName(CStr(o).Trim))
            Next
        End If
        If lstIds.Count = 0 Then lstIds.Add(IO.Path.GetFileName(strFileID.Trim))
        intIndex = Math.Max(0, Math.Min(iRow, lstIds.Count - 1))
        Text = strDVTitleClient
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(480, 250)
        lblDetails.AutoSizeMode = LabelAutoSizeMode.None
        lblDetails.SetBounds(12, 12, 456, 150)
        lblBaseDate.Text = "Base date:"
        lblBaseDate.SetBounds(12, 174, 120, 20)
        dtBaseDate.SetBounds(140, 172, 150, 20)
        cmdOpen.Text = "Open"
        cmdOpen.SetBounds(12, 214, 75, 24)
        cmdPrevious.Text = "< Previous"
        cmdPrevious.SetBounds(93, 214, 80, 24)
        cmdNext.Text = "Next >"
        cmdNext.SetBounds(179, 214, 80, 24)
        cmdOK.Text = "OK"
        cmdOK.SetBounds(312, 214, 75, 24)
        cmdClose.Text = "Close"
        cmdClose.SetBounds(393, 214, 75, 24)
        Controls.AddRange(New Control() {lblDetails, lblBaseDate, dtBaseDate, cmdOpen, cmdPrevious, cmdNext, cmdOK, cmdClose})
        CancelButton = cmdClose
    End Sub

    Private Sub frmRecords_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        ShowRecord()
    End Sub

    ''' <summary>The record of the document at intIndex.</summary>
    Private Sub ShowRecord()
        strShownId = lstIds(intIndex)
        Dim dt As DataTable = DbTable("SELECT C.FILENAME, S.SERIESTITLE, S.SERIESDESC, S.DURATION, S.DURATIONTYPE, S.BASEDATEREQUIRED, S.BASEDATELABEL, S.ALLOWBASEDATECHANGE, " &
                                      "R.BASEDATE, R.ASSIGNEDDATE, U.USERNAME FROM CONTAINER C LEFT JOIN RTNFILERECORD R ON R.FILEID=C.FILEID LEFT JOIN RTNRECORDSERIES S ON S.SERIESID=R.SERIESID " &
                                      "LEFT JOIN USERMASTER U ON U.USERID=R.ASSIGNEDBY WHERE C.FILEID=@P0", strShownId)
        cmdPrevious.Enabled = intIndex > 0
        cmdNext.Enabled = intIndex < lstIds.Count - 1
        If dt.Rows.Count = 0 Then
            lblDetails.Text = Message("A44")
            dtBaseDate.Enabled = False
            cmdOpen.Enabled = False
            cmdOK.Enabled = False
            Exit Sub
        End If
        Dim dr As DataRow = dt.Rows(0)
        Dim strKept As String = If(IsDBNull(dr("DURATION")), "", CStr(dr("DURATION")) & " " & CStr(dr("DURATIONTYPE") & ""))
        lblDetails.Text = "Document: " & CStr(dr("FILENAME") & "") & vbCrLf &
                          "Record series: " & CStr(dr("SERIESTITLE") & "") & vbCrLf &
                          CStr(dr("SERIESDESC") & "") & vbCrLf &
                          "Kept for: " & strKept & vbCrLf &
                          "Made a record by: " & CStr(dr("USERNAME") & "") & If(IsDBNull(dr("ASSIGNEDDATE")), "", ", " & CDate(dr("ASSIGNEDDATE")).ToString(Globalization.CultureInfo.CurrentCulture))
        If Not IsDBNull(dr("BASEDATELABEL")) AndAlso CStr(dr("BASEDATELABEL")).Trim <> "" Then lblBaseDate.Text = CStr(dr("BASEDATELABEL")) & ":"
        dtBaseDate.EditValue = If(IsDBNull(dr("BASEDATE")), Nothing, dr("BASEDATE"))
        Dim blnRequired As Boolean = Not IsDBNull(dr("BASEDATEREQUIRED")) AndAlso CBool(dr("BASEDATEREQUIRED"))
        dtBaseDate.Enabled = blnRequired AndAlso (IsDBNull(dr("BASEDATE")) OrElse CStr(dr("ALLOWBASEDATECHANGE") & "").ToUpper(Cl_En) = "Y")
        cmdOK.Enabled = dtBaseDate.Enabled
        cmdOpen.Enabled = FileFolderRight(strShownId, MainModule.RIGHT.READ)
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrevious.Click
        intIndex -= 1
        ShowRecord()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNext.Click
        intIndex += 1
        ShowRecord()
    End Sub

    ''' <summary>Opens the document read-only, as the task's documents open others.</summary>
    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpen.Click
        Try
            clsFile.FileOpen(False, strShownId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Keeps the base date the user set (RTNFILERECORD.BASEDATE).</summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Try
            objDB.cmdExecuteNonQuery("UPDATE RTNFILERECORD SET BASEDATE=@BASEDATE WHERE FILEID=@ID", New ArrayList From {"BASEDATE", "ID"},
                                     New ArrayList From {If(dtBaseDate.EditValue, CObj(DBNull.Value)), strShownId})
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Close()
    End Sub
End Class
