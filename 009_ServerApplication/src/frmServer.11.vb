' Runs the documents-reports part of the server form: a data-export job grid and a "new files
' added by cabinet" report. The export grid picks an editor for each cell. A RUNAT cell that reads
' "Set Task..." becomes a link, and clicking it creates a daily trigger for the focused job and
' then reloads the grid through FillDataExport. The report handler turns the range combo choice
' into month/day/year bounds, using GetPreviousWeekDayDate for week ranges. It then calls the
' "Reports" stored procedure with report type 11 and styles and prints the returned grid. Every
' handler logs its exceptions instead of raising them.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DVCommon
Imports DVCommon.ModMain
Imports Server_Application.MainModule
Imports System.Diagnostics

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Documents reports"
    ''' <summary>
    ''' One font instance, built once per form, reused for the report grid and for every column's
    ''' cells each time the report runs.
    ''' </summary>
    Private ReadOnly fntReport As New Font("Tahoma", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

    Private Sub gvDataExport_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvDataExport.CustomRowCellEdit
        Try
            If e.Column Is CType(sender, GridView).Columns("RUNAT") Then

                Dim View As GridView = CType(sender, GridView)


                ' Only the exact text "Set Task..." gets the clickable link editor; any other
                ' RUNAT text is shown in the read-only editor.
                If View.GetRowCellValue(e.RowHandle, View.Columns("RUNAT")).ToString() = "Set Task..." Then

                    e.RepositoryItem = rephypSetTask

                Else
                    ' ReadOnly is set on the shared repository item, so it applies to every cell
                    ' that uses repRunAt, not just this one.
                    repRunAt.ReadOnly = True
                    e.RepositoryItem = repRunAt
                End If


            ElseIf e.Column Is CType(sender, GridView).Columns("STATUS") Then
                repStatus.ReadOnly = True
                e.RepositoryItem = repStatus
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Server, ex)
        End Try

    End Sub

    Private Sub btnOpenTaskSchd_Click(sender As Object, e As EventArgs) Handles btnOpenTaskSchd.Click
        Try
            Dim psi As New ProcessStartInfo("taskschd.msc")
            ' The "runas" verb asks Windows for elevation; a declined prompt or a failed start
            ' ends up in the error log.
            psi.Verb = "runas"
            Process.Start(psi)
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Server, ex)
        End Try
    End Sub

    Private Sub rephypSetTask_Click(sender As Object, e As EventArgs) Handles rephypSetTask.Click
        Try
            Dim hpEdit As DevExpress.XtraEditors.HyperLinkEdit = sender
            ' The sender is the in-place editor hosted by the grid, so its Parent is the
            ' GridControl, and the focused row is the row whose link was clicked.
            Dim grdControl = CType(hpEdit.Parent, GridControl)
            Dim view As GridView = grdControl.MainView


            ' The task name is DataExportJobPrefix followed by the row's JOBNAME, and JOBID is
            ' passed as an integer.
            CreateDataExportDailyTrigger(CInt(view.GetFocusedRowCellValue("JOBID")), CStr(DataExportJobPrefix & view.GetFocusedRowCellValue("JOBNAME")))
            FillDataExport()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Server, ex)
        End Try
    End Sub

    Private Sub GroupControl2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles GroupControl2.Paint

    End Sub

    Private Sub gvDataExport_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvDataExport.CustomColumnDisplayText
        Try
            If e.Column.FieldName = "STATUS" Then
                ' A null STATUS shows as blank rather than Enabled or Disabled.
                If e.Value Is DBNull.Value Then
                    e.DisplayText = ""
                Else
                    ' e.Value is an Object, so this comparison converts it at run time; a value
                    ' that cannot become Boolean throws and is logged.
                    If e.Value = True Then
                        e.DisplayText = "Enabled"
                    Else
                        e.DisplayText = "Disabled"
                    End If
                End If

            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Server, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both weekdays are remapped with (d + 6) Mod 7 so that Monday is 0 and Sunday is 6, which
    ''' makes the offset stay inside one Monday-to-Sunday week. AddDays keeps the time of day of
    ''' StartingDate, so callers read .Date from the result.
    ''' </summary>
    Private Function GetPreviousWeekDayDate(ByVal iWeekInterval As Integer, ByVal StartingDate As Date, ByVal DayToGet As DayOfWeek) As Date
        Try
            Select Case iWeekInterval
                Case -1
                    ' Offset is the target weekday minus today's weekday, moved back one week.
                    ' From a Wednesday (2) to Monday (0): 0 - 2 = -2, then -7 gives -9 days. Any
                    ' interval other than -1, 0 or 1 falls past the Select and returns the default
                    ' Date.
                    Return StartingDate.AddDays(-7 + (((CInt(DayToGet) + 6) Mod 7) - ((CInt(StartingDate.DayOfWeek) + 6) Mod 7)))
                Case 0
                    ' From a Wednesday (2) to Monday (0) this gives -2 days. Days are counted from
                    ' Monday as 0, so from a Sunday the Monday found is six days earlier.
                    Return StartingDate.AddDays(((CInt(DayToGet) + 6) Mod 7) - ((CInt(StartingDate.DayOfWeek) + 6) Mod 7))
                Case 1
                    ' From a Wednesday (2) to Monday (0): 7 + (0 - 2) = 5 days, the Monday of next
                    ' week.
                    Return StartingDate.AddDays(7 + (((CInt(DayToGet) + 6) Mod 7) - ((CInt(StartingDate.DayOfWeek) + 6) Mod 7)))
            End Select
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Server, ex)
        End Try
    End Function

    Private Sub btnNewFilesCabinet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewFilesCabinet.Click
        Try
            Dim strCondition As String = String.Empty
            Dim strFDate As String
            Dim strTDate As String

            ' An index outside 0 to 8, such as -1 with nothing selected, leaves both bounds unset,
            ' and the condition becomes just the separator.
            Select Case cmbRange.SelectedIndex
                Case 0 'Today
                    ' Dates are written as month/day/year without zero padding, for example 3/7
                    ' for the seventh of March.
                    strFDate = Now.Date.Month & "/" & Now.Date.Day & "/" & Now.Date.Year
                    strTDate = Now.Date.Month & "/" & Now.Date.Day & "/" & Now.Date.Year
                Case 1 'Yesterday
                    ' This bound comes from String_to_Date instead of the manual month/day/year
                    ' build, and the same value serves as both ends of the range.
                    strFDate = String_to_Date(Now.Date.AddDays(-1))
                    strTDate = strFDate
                Case 2 'This Week
                    Dim Start As Date
                    Dim Ending As Date
                    Start = GetPreviousWeekDayDate(0, Now, DayOfWeek.Monday)
                    ' Start is the Monday of the current week, so adding 6 days gives that week's
                    ' Sunday.
                    Ending = DateAdd(DateInterval.Day, 6, Start)
                    strFDate = Start.Date.Month & "/" & Start.Date.Day & "/" & Start.Date.Year
                    strTDate = Ending.Date.Month & "/" & Ending.Date.Day & "/" & Ending.Date.Year
                Case 3 'Last Week
                    Dim Start As Date
                    Dim Ending As Date
                    ' Interval -1 gives the Monday of the previous week, and the range again runs
                    ' Monday to Sunday.
                    Start = GetPreviousWeekDayDate(-1, Now, DayOfWeek.Monday)
                    Ending = DateAdd(DateInterval.Day, 6, Start)
                    strFDate = Start.Date.Month & "/" & Start.Date.Day & "/" & Start.Date.Year
                    strTDate = Ending.Date.Month & "/" & Ending.Date.Day & "/" & Ending.Date.Year
                Case 4 'This Month
                    strFDate = Now.Date.Month & "/1/" & Now.Date.Year
                    ' DaysInMonth supplies the correct last day, including 29 for February in a
                    ' leap year.
                    strTDate = Now.Date.Month & "/" & DateTime.DaysInMonth(Now.Date.Year, Now.Date.Month).ToString() & "/" & Now.Date.Year
                Case 5 'Last Month
                    ' Going back one month from January gives December of the previous year, so
                    ' both month and year are read from this shifted date.
                    Dim currentmonth = Now.Date.AddMonths(-1)
                    strFDate = currentmonth.Month & "/1/" & currentmonth.Year
                    strTDate = currentmonth.Month & "/" & DateTime.DaysInMonth(currentmonth.Year, currentmonth.Month).ToString() & "/" & currentmonth.Year
                Case 6 'This Year
                    strFDate = "1/1/" & Now.Date.Year
                    strTDate = "12/31/" & Now.Date.Year
                Case 7 'Last Year
                    strFDate = "1/1/" & Now.Date.AddYears(-1).Year
                    strTDate = "12/31/" & Now.Date.AddYears(-1).Year
                Case 8 'Custom Date
                    ' The custom range is used as entered, with no check that From comes before
                    ' To.
                    strFDate = dtFrom.DateTime.Month & "/" & dtFrom.DateTime.Day & "/" & dtFrom.DateTime.Year
                    strTDate = dtTo.DateTime.Month & "/" & dtTo.DateTime.Day & "/" & dtTo.DateTime.Year
            End Select

            ' Both bounds go to the procedure as a single CONDITION string joined by the ♠
            ' character.
            strCondition = strFDate & "♠" & strTDate


            Dim dt As New DataTable
            ' Parameter names and values are matched by position, so each name must be added in
            ' the same order as its value.
            Dim Parameters As New ArrayList
            Dim values As New ArrayList
            Parameters.Add("REPORTTYPE")
            values.Add(11)
            Parameters.Add("CONDITION")
            values.Add(strCondition)

            dt = MainModule.objDB.storeProcedureDataTable("Reports", Parameters, values, Nothing)

            ' Clearing the columns and the old data source before binding makes the grid rebuild
            ' its columns from the new table's schema.
            gvReport.Columns.Clear()
            gvReport.OptionsView.ColumnAutoWidth = False
            grdReport.DataSource = Nothing
            grdReport.DataSource = dt
            grdReport.RefreshDataSource()


            ' The captions and widths are set by index, which assumes at least three columns in
            ' the order serial number, cabinet, files added; with fewer columns this throws, the
            ' error is logged and nothing is printed.
            gvReport.Columns(0).Caption = My.Resources.Title_SrNo
            gvReport.Columns(1).Caption = My.Resources.Cabinet
            gvReport.Columns(2).Caption = My.Resources.FilesAdded
            gvReport.Columns(0).Width = 60
            gvReport.Columns(1).Width = 200
            gvReport.Columns(2).Width = 90
            grdReport.Font = fntReport


            For intColunmIndex As Integer = 0 To gvReport.Columns.Count - 1
                gvReport.Columns.Item(intColunmIndex).AppearanceCell.Font = fntReport
                gvReport.Columns.Item(intColunmIndex).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            Next
            gvReport.Columns(0).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            gvReport.Columns(2).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

            ' Column 2 gets a footer sum with thousands separators, labelled with the TotalFiles
            ' resource text.
            gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")

            ' The footer must be shown for the sum summary to appear.
            gvReport.OptionsView.ShowFooter = True
            ApplyHeaderFooterStyle()

            ' The report title comes from resources, and the subtitle is the range written as
            ' "from to to".
            Grid_Print(grdReport, My.Resources.NewFilesAddedbyCabinet, strFDate & " to " & strTDate)
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Server, ex)
        End Try
    End Sub

#End Region

End Class
