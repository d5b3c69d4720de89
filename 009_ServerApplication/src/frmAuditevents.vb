' Shows audit-trail events in a grid in one of two modes chosen by the constructor flag. In mode 0
' the form lists the events of one file id as soon as it loads, with the filter panel and print
' button hidden. In mode 1 the user sets user, event and optional date filters and presses View.
' Fill_Data is the single loader: mode 0 runs one joined query, while mode 1 has Fill_Container
' and Fill_PermanentDel each query into the shared dsEvents under the table name Container before
' binding it. Every query builder reads the filter controls directly, and the print and purge
' actions reuse the same grid and loader.
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Public Class frmAuditevents
    ''' <summary>
    ''' 0 shows one file's events on load and 1 gives the filterable view across all files; any
    ''' other value makes both Load and Fill_Data do nothing.
    ''' </summary>
    Dim mode As Short
    ''' <summary>
    ''' Read only in mode 0, where it restricts the query to e.fileid; its quotes are doubled before
    ''' it is embedded.
    ''' </summary>
    Dim FileID As String
    ''' <summary>
    ''' Holds the most recently built query; each query builder overwrites it before running it.
    ''' </summary>
    Private sqlStr As String
    ''' <summary>
    ''' Scratch value for the location loop in Fill_Container, meaningful only while that loop runs.
    ''' </summary>
    Private locationPath As String

    ''' <summary>
    ''' FID defaults to empty, which suits mode 1 where it is never read.
    ''' </summary>
    Public Sub New(ByVal flag As Short, Optional ByVal FID As String = "")
        mode = flag
        FileID = FID
        InitializeComponent()
    End Sub

	Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click

		Me.Close()

	End Sub

    ''' <summary>
    ''' Replaced by a new DataSet on every Fill_Data call, so rows from an earlier load are not
    ''' carried into the next one.
    ''' </summary>
    Private dsEvents As DataSet
	Private Sub frmAuditevents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
            Call LoadApplicationIcon(Me)
			' Both pickers start at today, so a first date-filtered View covers only the current
			' day.
			dtpTrailFrom.DateTime = Today
			dtpTrailto.DateTime = Today
			If mode = 0 Then ''' Called from Specification

				' Hiding the filter panel frees its height for the grid; the form narrows by 100
				' and Close moves left by the same 100 so it stays inside the form.
				pnShowaudit.Visible = False
				pnGrid.Dock = DockStyle.Top
				Me.Width = Me.Width - 100
				cmdPrint.Visible = False
                CmdClose.Left = CmdClose.Left - 100
				pnGrid.Height = pnGrid.Height + pnShowaudit.Height
				Me.StartPosition = FormStartPosition.CenterScreen
				' Centres against the primary screen using the reduced width, e.g. a 1920-pixel
				' screen and a 700-pixel form give Left = 610.
				Me.Left = ((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
				Me.Top = ((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)

				Me.Text = strDVTitle & " - " & "Event Viewer"
				' Mode 0 loads at once because it has no filters to set; mode 1 waits for View.
				Call Fill_Data()
			ElseIf mode = 1 Then
				Me.StartPosition = FormStartPosition.CenterScreen

			End If


		Catch ex As Exception
			' Errors are always written to the log, and shown to the user only when Show_Error is
			' set.
			WriteLog(ex.ToString)
			If Show_Error = True Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub
	Private Sub Fill_Data()

		Dim Stuserename, StEvents As String
		Stuserename = ""
        StEvents = ""
		Try
			If mode = 0 Then
                If Me.cmbUserName.Text <> "" Then
                    ' Apostrophes in the name are doubled so a name containing one stays a valid
                    ' SQL literal.
                    Stuserename = " and u.username = '" & Replace(Me.cmbUserName.Text, "'", "''") & "' "
                End If
                If Me.cmbEvents.Text <> "" Then
                    ' The index is shifted down by one before use as the event code, e.g.
                    ' SelectedIndex 4 gives e.event = '3', which the CASE labels Checked In.
                    StEvents = " and e.event ='" & cmbEvents.SelectedIndex - 1 & "' "
                End If

                ' The CASE turns the stored event code into a label, and a code with no branch
                ' yields a null Event; rows come newest first.
                sqlStr = "select c.filename,u.username,e.eventtime ,case e.event when '0' then 'Created'" & _
                    "when '1' then 'Changed Owner'when '2' then 'Changed Security'when '3' then 'Checked In'when '4' then 'Checked Out'" & _
                    "when '5' then 'Copied'when '6' then 'Moved'when '7' then 'Moved to Recyclebin'when '8' then 'Permanent Deleted'" & _
                    "when '9' then 'Profile Changed'when '10' then 'Renamed'when '11' then 'Restored'when '12' then 'Routed'" & _
                    "when '13' then 'Create(Scanned)'when '14' then 'Version Changed' when '15' then 'Viewed'" & _
                    "when '16' then 'Change AuditTrail'when '17' then 'Overwritten'" & _
                    "when '18' then 'New Version' end " & _
                    "Event from auditevent e,usermaster u,container c where " & _
                    "c.fileid = e.fileid and u.userid = e.userid " & _
                    "and e.fileid= '" & Replace(FileID, "'", "''") & "'" & Stuserename & StEvents & " " & _
                     " order by e.eventtime desc"

                dsEvents = New DataSet
                objDB.cmdDataset(sqlStr, dsEvents, "General")
                Me.gdEvents.DataSource = dsEvents.Tables(0)
                If dsEvents.Tables(0).Rows.Count > 0 Then
                    ' Column 0 is the file name, so the title names the file whose events are
                    ' listed; with no rows the title stays unchanged.
                    Me.Text = Me.Text & " - " & dsEvents.Tables(0).Rows(0)(0)
                End If
                Me.gvEvents.Columns(0).OptionsColumn.ReadOnly = True
                Me.gvEvents.Columns(2).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                Me.gvEvents.Columns(2).DisplayFormat.FormatString = "g"
                ' The file name is hidden since the title already shows it, and the rest are
                ' ordered Event, Date & Time, User.
                Me.gvEvents.Columns(0).VisibleIndex = -1
                Me.gvEvents.Columns(1).VisibleIndex = 3
                Me.gvEvents.Columns(3).VisibleIndex = 1
                Me.gvEvents.Columns(2).VisibleIndex = 2

            ElseIf mode = 1 Then

                dsEvents = New DataSet
                ' Columns are cleared so that binding the mode 1 table creates a fresh set, which
                ' the index-based settings below depend on.
                Me.gvEvents.Columns.Clear()
                ' Container rows are loaded and given their locations first; the deletion trail is
                ' then loaded under the same table name.
                Fill_Container()
                Fill_PermanentDel()
                Me.gdEvents.DataSource = dsEvents.Tables("Container")
                Me.gvEvents.Columns(3).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                Me.gvEvents.Columns(3).DisplayFormat.FormatString = "g"
                Me.gvEvents.Columns(3).SortOrder = DevExpress.Data.ColumnSortOrder.Descending

                ' Status is hidden, File Name keeps its place, then Date & Time, Event and
                ' Location, with User Name last.
                Me.gvEvents.Columns(0).VisibleIndex = -1
                Me.gvEvents.Columns(2).VisibleIndex = 5
                Me.gvEvents.Columns(3).VisibleIndex = 2
                Me.gvEvents.Columns(4).VisibleIndex = 3
                Me.gvEvents.Columns(5).VisibleIndex = 4
                Me.gvEvents.Columns(0).Caption = "Status"
                Me.gvEvents.Columns(1).Caption = "File Name"
                Me.gvEvents.Columns(2).Caption = "User Name"
                Me.gvEvents.Columns(3).Caption = "Date & Time"
                Me.gvEvents.Columns(4).Caption = "Event"
                Me.gvEvents.Columns(5).Caption = "Location"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub Fill_Container()
        Dim Stuserename, StEvents As String
        Stuserename = ""
        StEvents = ""
        Try
            If Me.cmbUserName.Text <> "" Then
                Stuserename = " and u.username = '" & Replace(Me.cmbUserName.Text, "'", "''") & "' "
            End If
            If Me.cmbEvents.Text <> "" Then
                StEvents = " and e.event ='" & cmbEvents.SelectedIndex - 1 & "' "
            End If
            ' Rows still joined to the container table get a fixed Status label, and e.fileid is
            ' returned as FilePath so it can be turned into a folder below.
            sqlStr = "select case c.fileid when '0' then 'C' else 'Existing files' end Status ,c.filename,u.username,e.eventtime ,case e.event when '0' then 'Created'" & _
               "when '1' then 'Changed Owner'when '2' then 'Changed Security'when '3' then 'Checked In'when '4' then 'Checked Out'" & _
               "when '5' then 'Copied'when '6' then 'Moved'when '7' then 'Moved to Recyclebin'when '8' then 'Permanent Deleted'" & _
               "when '9' then 'Profile Changed'when '10' then 'Rename'when '11' then 'Restored'when '12' then 'Routed'" & _
               "when '13' then 'Create(Scanned)'when '14' then 'Version Changed' when '15' then 'Viewed'" & _
               "when '16' then 'Change AuditTrail'when '17' then 'Overwritten'" & _
               "when '18' then 'New Version' end " & _
               "Event,e.fileid as FilePath from auditevent e,usermaster u,container c where " & _
               "(c.fileid = e.fileid and u.userid =e.userid) " & _
               "" & Stuserename & StEvents & " "
            If chkFrom.Checked = True Then
                ' The end date is extended to 23:59:59 so events on the last chosen day fall
                ' inside the BETWEEN range.
                sqlStr &= " and (e.eventtime between '" + Format(dtpTrailFrom.EditValue, "MM/dd/yyyy") + "' and '" + Format(dtpTrailto.DateTime, "MM/dd/yyyy ") + " 23:59:59')"
            End If
            sqlStr &= " order by e.eventtime desc"
            objDB.cmdDataset(sqlStr, dsEvents, "Container")
            dsEvents.Tables("Container").Columns(0).Caption = "Status"
            dsEvents.Tables("Container").Columns(1).Caption = "File Name"
            dsEvents.Tables("Container").Columns(2).Caption = "User Name"
            dsEvents.Tables("Container").Columns(3).Caption = "Date & Time"
            dsEvents.Tables("Container").Columns(4).Caption = "Event"
            dsEvents.Tables("Container").Columns(5).Caption = "Location"
            ' aContainer and aLocation are parallel lists: the id at position n in one has its
            ' location at position n in the other, so each id goes through GetPath once.
            Dim aContainer As New ArrayList
            Dim aLocation As New ArrayList
            Dim index As Integer
            Dim arr As Array
            Dim i As Integer
            For i = 0 To dsEvents.Tables("Container").Rows.Count - 1
                ' The id must be read before column 5 is written, because column 5 is the FilePath
                ' column itself.
                index = aContainer.IndexOf(dsEvents.Tables("Container").Rows(i)("Filepath"))
                If index = -1 Then
                    ' GetPath's result is split on '>' and its second part is taken as the path.
                    arr = Split(GetPath(Path.GetFileNameWithoutExtension(dsEvents.Tables("Container").Rows(i)("Filepath")), "N"), ">")
                    Me.locationPath = arr(1)
                    aContainer.Add(dsEvents.Tables("Container").Rows(i)("Filepath"))
                    If locationPath <> "False" Then
                        ' Unless the path is the literal text False, everything from the last
                        ' backslash on is dropped to leave the folder, e.g. A\B\report.pdf becomes
                        ' A\B.
                        locationPath = locationPath.Substring(0, locationPath.LastIndexOf("\"))
                    End If
                    dsEvents.Tables("Container").Rows(i)(5) = "Docsvault" + "\" + locationPath
                    aLocation.Add(dsEvents.Tables("Container").Rows(i)(5))
                Else
                    ' A repeated id takes the location cached for its first occurrence.
                    dsEvents.Tables("Container").Rows(i)(5) = aLocation(index)
                End If

            Next
        Catch ex As Exception
            ' A failure such as a GetPath result without '>' ends the loop, and later rows keep
            ' their raw ids in the Location column.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reads the deletion trail with the same user, event and date filters as Fill_Container,
    ''' without joining the container table; its FilePath is taken from the table and is not
    ''' resolved to a folder.
    ''' </summary>
    Private Sub Fill_PermanentDel()
        Dim Stuserename, StEvents As String
        Stuserename = ""
        StEvents = ""
        Try
            If Me.cmbUserName.Text <> "" Then
                Stuserename = " and u.username = '" & Replace(Me.cmbUserName.Text, "'", "''") & "' "
            End If
            If Me.cmbEvents.Text <> "" Then
                StEvents = " and e.event ='" & cmbEvents.SelectedIndex - 1 & "' "
            End If
            sqlStr = "select case filename when '0' then 'D' else 'Deleted files' end Status,e.filename as filename,u.username,e.eventtime ,case e.event when '0' then 'Created'" & _
               "when '1' then 'Changed Owner'when '2' then 'Changed Security'when '3' then 'Checked In'when '4' then 'Checked Out'" & _
               "when '5' then 'Copied'when '6' then 'Moved'when '7' then 'Moved to Recyclebin'when '8' then 'Permanent Deleted'" & _
               "when '9' then 'Profile Changed'when '10' then 'Rename'when '11' then 'Restored'when '12' then 'Routed'" & _
               "when '13' then 'Create(Scanned)'when '14' then 'Version Changed' when '15' then 'Viewed'" & _
               "when '16' then 'Change AuditTrail'when '17' then 'Overwritten'" & _
               "end Event,e.Filepath from Permanentdeltrail e,usermaster u where " & _
               "(u.userid =e.userid) " & _
               "" & Stuserename & StEvents & " "
            If chkFrom.Checked = True Then
                sqlStr &= " and (e.eventtime between '" + Format(dtpTrailFrom.EditValue, "MM/dd/yyyy") + "' and '" + Format(dtpTrailto.DateTime, "MM/dd/yyyy ") + " 23:59:59')"
            End If
            sqlStr &= " order by e.eventtime desc"
            objDB.cmdDataset(sqlStr, dsEvents, "Container")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Validates the date range and then reloads through Fill_Data, so the grid always reflects the
    ''' current filters.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click

        If Me.chkFrom.Checked Then

            ' An inverted range resets both pickers to today and returns without loading.
            If dtpTrailFrom.DateTime > dtpTrailto.DateTime Then
                MsgBox("FromDate must not Exceed ToDate")
                dtpTrailto.DateTime = Today
                dtpTrailFrom.DateTime = Today
                Exit Sub
            End If
        Else
            ' With the range unchecked, the pickers are widened to the extreme dates; the query
            ' gets no date condition, but these values still appear in the print header.
            dtpTrailFrom.DateTime = Date.MinValue
            dtpTrailto.DateTime = Date.MaxValue
        End If

        Call Fill_Data()
    End Sub

    ''' <summary>
    ''' Each toggle resets both dates to today, and the pickers are editable only while the range is
    ''' checked.
    ''' </summary>
    Private Sub chkFrom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFrom.CheckedChanged
        dtpTrailFrom.DateTime = Today
        dtpTrailto.DateTime = Today
        Me.dtpTrailFrom.Enabled = Me.chkFrom.Checked
        Me.dtpTrailto.Enabled = Me.chkFrom.Checked
    End Sub

    ''' <summary>
    ''' Builds a preview of the given grid with a date-range header and the application title as the
    ''' footer.
    ''' </summary>
    Public Sub Grid_Print(ByRef gdPrint As GridControl, Optional ByVal eventviewer As Boolean = False, Optional ByVal fromDate As String = "", Optional ByVal toDate As String = "")
        Try
            Dim pr As New PrintingSystem
            Dim pcr As New PrintableComponentLink()
            Dim phf As PageHeaderFooter = pcr.PageHeaderFooter
            phf.Header.Font = New Font("Tahoma", 15, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            phf.Header.Content.Clear()
            phf.Header.LineAlignment = BrickAlignment.Center
            pr.PreviewFormEx.Text = strDVTitle & " - " & "Event Log"

            If fromDate <> "" Then
				' The header shows the range only when a from date is supplied.
				phf.Header.Content.AddRange(New String() {"Events: " & fromDate & " to " & toDate})
			Else
				phf.Header.Content.AddRange(New String() {"Events: "})
			End If
            phf.Footer.Content.Add(strDVTitle)
            pcr.Component = gdPrint
            pr.PreviewFormEx.WindowState = FormWindowState.Normal
			pr.PreviewFormEx.Width = pr.PreviewFormEx.Width + 40
			pr.PreviewFormEx.StartPosition = FormStartPosition.CenterScreen
			' The direct-print command is hidden, so printing goes through the preview's own print
			' dialog.
			pr.PreviewFormEx.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.PrintDirect, CommandVisibility.None)
			pr.PreviewFormEx.AutoScroll = False
			pr.ShowPrintStatusDialog = False
			pr.ShowMarginsWarning = False
			pr.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.Letter
			pr.PreviewFormEx.PrintControl.ShowPageMargins = False
			pcr.Margins.Top = 75
			' The link must be attached to the printing system before CreateDocument renders the
			' grid into pages for ShowPreview.
			pcr.PrintingSystem = pr
			pcr.CreateDocument()
			pcr.ShowPreview()

		Catch ex As Exception
			WriteLog(ex.ToString)
			If Show_Error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            ' With nothing loaded yet there is nothing to print.
            If Me.gdEvents.DataSource Is Nothing Then
                Exit Sub
            End If
            ' Both modes bind a DataTable, so the cast holds whenever a source is set.
            If DirectCast(Me.gdEvents.DataSource, DataTable).Rows.Count <> 0 Then

                Grid_Print(Me.gdEvents, True, dtpTrailFrom.DateTime.ToShortDateString, dtpTrailto.DateTime.ToShortDateString)
            Else

                ' An empty result shows message A102 instead of an empty preview.
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A102"), "Print")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try

    End Sub

    Private Sub cmbUserName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserName.SelectedIndexChanged

    End Sub

    Private Sub cmbUserName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUserName.GotFocus
        Try

            ' The list is rebuilt on every focus so it reflects current users, and the leading
            ' blank entry lets the user clear the user filter.
            Me.cmbUserName.Properties.Items.Clear()
            Me.cmbUserName.Properties.Items.Add("")

            ' Only users whose Delflag is 1 are offered.
            Using dtrReader As FbDataReader = objDB.cmdExecuteReader("select username from usermaster where Delflag = '" & 1 & "'")

                While dtrReader.Read
                    cmbUserName.Properties.Items.Add(dtrReader.GetValue(0))

                End While
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmAuditevents_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
    End Sub

    Private Sub pnShowaudit_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnShowaudit.Paint

    End Sub

    Private Sub lnkPurgeAudit_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkPurgeAudit.OpenLink
        Try
            ' The purge dialog is modal, so the reload below runs only after it closes.
            Dim ofrmPurge As New frmPurgeAudit
            ofrmPurge.ShowDialog()
            ' Pending window messages are processed so the form repaints before the reload starts.
            Application.DoEvents()
            ' Reloads with the current filters, so events removed by the purge drop out of the
            ' grid.
            Call Fill_Data()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
