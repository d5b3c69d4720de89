' Builds report views on the server form. Each report button calls the "Reports" stored procedure
' through objDB with a numeric REPORTTYPE and a CONDITION string, binds the returned DataTable to
' the shared grid, sets captions, widths, fonts and summaries, and then passes the grid to
' Grid_Print with a title. The new-files report first turns the cmbRange1 index into a from/to
' pair of month/day/year strings. Two selection handlers show the custom-date pickers only for
' index 8. The file also declares enums and structures named after Windows service-control
' constants, and a formatter that maps a value to one of two strings.
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.Docs
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Management
Imports System.Collections
Imports DevExpress.XtraBars.Ribbon
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.CompilerServices
Imports DVCommon

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every report handler shares this grid and view. Each one clears the columns and rebinds, so
    ''' only the most recent report is on screen.
    ''' </summary>
    Friend WithEvents grdReport As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvReport As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' Plain holder for a trigger text, the last and next run dates, and a status flag.
    ''' </summary>
    Private Class JobDetails
        Public Trigger As String
        Public LastRun As Date
        Public NextRun As Date
        Public Status As Boolean
    End Class
#Region "Public Delegates"
    Public Delegate Sub displaypicture(ByVal type As String, ByVal blnStartStop As Boolean, ByVal collationStat As Boolean)
#End Region
#Region "Missing Methods And Parameter WRAP"

    ''' <summary>
    ''' These values follow the Windows service configuration info levels of the same names.
    ''' </summary>
    Enum InfoLevel As Integer
        SERVICE_CONFIG_DESCRIPTION = 1
        SERVICE_CONFIG_FAILURE_ACTIONS = 2
    End Enum


    ''' <summary>
    ''' These are bit flags that combine with Or. SERVICE_ALL_ACCESS &amp;HF01FF is the nine rights
    ''' above together (&amp;H1 through &amp;H100 sum to &amp;H1FF) plus the standard rights in
    ''' &amp;HF0000.
    ''' </summary>
    Public Enum ACCESS_TYPE

    SERVICE_QUERY_CONFIG = &H1
    SERVICE_CHANGE_CONFIG = &H2
    SERVICE_QUERY_STATUS = &H4
    SERVICE_ENUMERATE_DEPENDENTS = &H8
    SERVICE_START = &H10
    SERVICE_STOP = &H20
    SERVICE_PAUSE_CONTINUE = &H40
    SERVICE_INTERROGATE = &H80
    SERVICE_USER_DEFINED_CONTROL = &H100
    SERVICE_ALL_ACCESS = &HF01FF

    End Enum

    Public Enum SC_ACTION_TYPE
        SC_ACTION_NONE = 0
        SC_ACTION_RESTART = 1
        SC_ACTION_REBOOT = 2
        SC_ACTION_RUN_COMMAND = 3
    End Enum

    ''' <summary>
    ''' SC_MANAGER_ALL_ACCESS &amp;HF003F is the six manager rights above (&amp;H3F) plus the
    ''' standard rights &amp;HF0000.
    ''' </summary>
    Public Enum ServiceControlManagerType
        SC_MANAGER_CONNECT = &H1
        SC_MANAGER_CREATE_SERVICE = &H2
        SC_MANAGER_ENUMERATE_SERVICE = &H4
        SC_MANAGER_LOCK = &H8
        SC_MANAGER_QUERY_LOCK_STATUS = &H10
        SC_MANAGER_MODIFY_BOOT_CONFIG = &H20
        SC_MANAGER_ALL_ACCESS = &HF003F
    End Enum

    ''' <summary>
    ''' Stored as Short. Values run from 0 to 5 with no gaps.
    ''' </summary>
    Public Enum ExportType As Short
        CSV = 0
        PDF = 1
        XLS = 2
        XLSX = 3
        XML = 4
        Report = 5
    End Enum

    Public Enum tbType
        File = 0
        Profile = 1
        ProfileProperty = 2
    End Enum

    ''' <summary>
    ''' VB structures use sequential layout by default, so if this is marshalled, the field order
    ''' here is the order the receiver reads.
    ''' </summary>
    Public Structure SERVICE_FAILURE_ACTIONS
        Dim dwResetPeriod As Integer
        Dim lpRebootMsg As String
        Dim lpCommand As String
        Dim cActions As Integer
        Dim lpsaActions As Integer
    End Structure

    ''' <summary>
    ''' Pairs one action kind with its delay in milliseconds.
    ''' </summary>
    Structure SC_ACTION
        Dim SCActionType As SC_ACTION_TYPE
        Dim Delay As Integer  ' Duration in milliseconds
    End Structure


#End Region
    ''' <summary>
    ''' Runs report type 13 with an empty condition and totals the count column in the footer. Any
    ''' exception, including one from a result with fewer than three columns, is only logged and is
    ''' not shown to the user.
    ''' </summary>
    Private Sub btnTotalFileProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTotalFileProfile.Click
        Try
            Dim dt As New DataTable
            Dim param As New ArrayList()
            Dim paramValue As New ArrayList()
            param.Add("REPORTTYPE")
            paramValue.Add(13)

            param.Add("CONDITION")
            paramValue.Add("")
            ' The two ArrayLists are parallel, so name i pairs with value i and both lists must be
            ' filled in the same order.
            dt = objDB.storeProcedureDataTable("Reports", param, paramValue, Nothing)

            ' Clearing the columns lets the grid generate fresh columns from the new table's
            ' schema when it is rebound, instead of keeping the previous report's layout.
            gvReport.Columns.Clear()
            gvReport.OptionsView.ColumnAutoWidth = False
            grdReport.DataSource = Nothing
            grdReport.DataSource = dt
            grdReport.RefreshDataSource()

            ' Columns are addressed by position, so the procedure must return the serial number,
            ' the profile and the count in that order.
            gvReport.Columns(0).Caption = My.Resources.Resources.Title_SrNo
            gvReport.Columns(1).Caption = My.Resources.Resources.Profile
            gvReport.Columns(2).Caption = My.Resources.Resources.Title_Report_Count
            gvReport.Columns(0).Width = 60
            gvReport.Columns(1).Width = 200
            gvReport.Columns(2).Width = 90
            grdReport.Font = New Font("Tahoma", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            For i = 0 To gvReport.Columns.Count - 1
                gvReport.Columns(i).AppearanceCell.Font = New Font("Tahoma", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                gvReport.Columns(i).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            Next

            gvReport.Columns(0).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gvReport.Columns(2).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' The footer sums column 2. With the n0 format, a total of 12345 shows as 12,345 plus
            ' the resource label, using the current culture's separator.
            gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.Resources.TotalFiles & " {0:n0}")
            gvReport.OptionsView.ShowFooter = True

            ApplyHeaderFooterStyle()

            ' The subtitle is empty because this report has no date range.
            Grid_Print(grdReport, My.Resources.Resources.TotalFilesbyProfile, "")

        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnNewFilesUser control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub btnNewFilesUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFilesUser.Click
        ' Builds a from/to date range from cmbRange1, runs report type 12 with that range, and
        ' groups the rows by user with a subtotal per group and a grand total.
        Try
            Dim strCondition As String = String.Empty
            Dim strDate As String
            Dim toDate As String
            ' Each case sets both bounds as month/day/year text. If no case matches (for example
            ' an index of -1), both bounds stay Nothing and the condition is just the separator.
            Select Case cmbRange1.SelectedIndex
                Case 0
                    strDate = Now.Date.Month & "/" & Now.Date.Day & "/" & Now.Date.Year
                    toDate = Now.Date.Month & "/" & Now.Date.Day & "/" & Now.Date.Year
                Case 1
                    ' The format here comes from String_to_Date, not from the month/day/year
                    ' concatenation used in the other cases.
                    strDate = String_to_Date(Now.Date.AddDays(-1))
                    toDate = strDate
                Case 2
                    ' The week runs from the date GetPreviousWeekDayDate returns for offset 0 and
                    ' Monday through six days later. Case 3 does the same with offset -1.
                    Dim somedate = GetPreviousWeekDayDate(0, Now, DayOfWeek.Monday)
                    Dim EndOfWeek1 As Date = DateAdd(DateInterval.Day, 6, somedate)
                    strDate = somedate.Date.Month & "/" & somedate.Date.Day & "/" & somedate.Date.Year
                    toDate = EndOfWeek1.Date.Month & "/" & EndOfWeek1.Date.Day & "/" & EndOfWeek1.Date.Year
                Case 3
                    Dim somedate1 = GetPreviousWeekDayDate(-1, Now, DayOfWeek.Monday)
                    Dim EndOfWeek2 As Date = DateAdd(DateInterval.Day, 6, somedate1)
                    strDate = somedate1.Date.Month & "/" & somedate1.Date.Day & "/" & somedate1.Date.Year
                    toDate = EndOfWeek2.Date.Month & "/" & EndOfWeek2.Date.Day & "/" & EndOfWeek2.Date.Year
                Case 4
                    strDate = Now.Date.Month & "/1" & "/" & Now.Date.Year
                    ' DaysInMonth gives the real last day, so in a leap-year February the range
                    ' ends on 2/29.
                    toDate = Now.Date.Month & "/" & DateTime.DaysInMonth(Now.Date.Year, Now.Date.Month).ToString & "/" & Now.Date.Year
                Case 5
                    ' AddMonths(-1) in January moves to December, and using somedate.Year keeps
                    ' that previous year in both bounds.
                    Dim somedate = Now.Date.AddMonths(-1)
                    strDate = somedate.Month & "/" & "1/" & somedate.Year
                    toDate = somedate.Month & "/" & DateTime.DaysInMonth(somedate.Year, somedate.Month).ToString & "/" & somedate.Year
                Case 6
                    strDate = "1/1" & "/" & Now.Date.Year
                    toDate = "12/31" & "/" & Now.Date.Year
                Case 7
                    strDate = "1/1" & "/" & Now.Date.AddYears(-1).Year
                    toDate = "12/31" & "/" & Now.Date.AddYears(-1).Year
                Case 8
                    ' The custom range reads the pickers that cmbRange1_SelectedIndexChanged makes
                    ' visible for index 8.
                    strDate = dtFrom1.DateTime.Month & "/" & dtFrom1.DateTime.Day & "/" & dtFrom1.DateTime.Year
                    toDate = dtTo1.DateTime.Month & "/" & dtTo1.DateTime.Day & "/" & dtTo1.DateTime.Year
            End Select

            ' Both bounds travel in the single CONDITION parameter, so the stored procedure must
            ' split on this character and neither date string may contain it.
            strCondition = strDate & "♠" & toDate

            Dim dt As New DataTable
            Dim param As New ArrayList()
            Dim paramValue As New ArrayList()
            param.Add("REPORTTYPE")
            paramValue.Add(12)

            param.Add("CONDITION")
            paramValue.Add(strCondition)
            dt = objDB.storeProcedureDataTable("Reports", param, paramValue, Nothing)

            gvReport.Columns.Clear()
            gvReport.OptionsView.ColumnAutoWidth = False
            grdReport.DataSource = Nothing
            grdReport.DataSource = dt
            grdReport.RefreshDataSource()

            gvReport.Columns(0).Caption = My.Resources.Resources.Title_SrNo
            gvReport.Columns(1).Caption = My.Resources.Resources.Profile
            gvReport.Columns(2).Caption = My.Resources.Resources.Title_Report_Count
            gvReport.Columns(0).Width = 60
            gvReport.Columns(1).Width = 200
            gvReport.Columns(2).Width = 90
            grdReport.Font = New Font("Tahoma", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            For i = 0 To gvReport.Columns.Count - 1
                gvReport.Columns(i).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            Next


            gvReport.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
            ' Grouping needs a FULLNAME field in the result and gives one group per user. With
            ' GroupFormat "{1}", the group row shows only the value.
            gvReport.Columns("FULLNAME").Group()
            gvReport.GroupFormat = "{1}"
            ' Without UsePrintStyles, the AppearancePrint settings below would not apply to the
            ' printed output.
            gvReport.OptionsPrint.UsePrintStyles = True

            gvReport.OptionsPrint.PrintHeader = True
            gvReport.OptionsPrint.PrintFooter = True


            gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            gvReport.AppearancePrint.HeaderPanel.Font = New Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            gvReport.Appearance.HeaderPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.HeaderPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.HeaderPanel.BackColor2 = Color.AntiqueWhite

            ' Each appearance value takes effect only when its matching Use option is set, which
            ' is why every color and font is paired with a flag.
            gvReport.Appearance.HeaderPanel.Options.UseBackColor = True
            gvReport.Appearance.HeaderPanel.Options.UseFont = True
            gvReport.AppearancePrint.HeaderPanel.Options.UseFont = True

            'FooterPrint
            gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            gvReport.AppearancePrint.FooterPanel.Font = New Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            gvReport.AppearancePrint.FooterPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gvReport.Appearance.FooterPanel.Options.UseFont = True
            gvReport.Appearance.FooterPanel.Options.UseTextOptions = True
            gvReport.AppearancePrint.FooterPanel.Options.UseFont = True
            gvReport.AppearancePrint.FooterPanel.Options.UseTextOptions = True

            gvReport.Appearance.FooterPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.FooterPanel.BackColor = Color.AliceBlue
            gvReport.AppearancePrint.FooterPanel.BackColor2 = Color.AntiqueWhite
            gvReport.AppearancePrint.FooterPanel.Options.UseBackColor = True
            gvReport.Appearance.FooterPanel.Options.UseBackColor = True

            gvReport.AppearancePrint.GroupFooter.Font = New Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

            gvReport.Appearance.EvenRow.BackColor = Color.GhostWhite
            gvReport.Appearance.OddRow.BackColor = Color.LightGray

            gvReport.AppearancePrint.EvenRow.BackColor = Color.GhostWhite
            gvReport.AppearancePrint.OddRow.BackColor = Color.LightGray
            gvReport.Appearance.EvenRow.Options.UseBackColor = True
            gvReport.Appearance.OddRow.Options.UseBackColor = True
            gvReport.AppearancePrint.EvenRow.Options.UseBackColor = True
            gvReport.AppearancePrint.OddRow.Options.UseBackColor = True
            gvReport.AppearancePrint.GroupRow.BackColor = Color.Beige
            gvReport.AppearancePrint.GroupRow.BackColor2 = Color.AntiqueWhite

            gvReport.AppearancePrint.GroupRow.Options.UseBackColor = True


            ' Clearing first stops repeated clicks from adding a second, duplicate subtotal item.
            gvReport.GroupSummary.Clear()
            Dim summary As New GridGroupSummaryItem
            summary.SummaryType = DevExpress.Data.SummaryItemType.Sum
            ' The field "Column1" is the count column as named in the returned table. The subtotal
            ' is shown in that column's group footer.
            summary.FieldName = "Column1"
            summary.DisplayFormat = My.Resources.Resources.SubTotal & " {0:n0}"
            summary.ShowInGroupColumnFooter = gvReport.Columns("Column1")
            gvReport.GroupSummary.Add(summary)

            gvReport.Columns(0).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near


            gvReport.Columns(2).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            ' The grand total in the footer sums the same count column across all groups.
            gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.Resources.TotalFiles & " {0:n0}")
            gvReport.OptionsView.ShowFooter = True

            ' The subtitle repeats the chosen range as "from to to", using the same strings sent
            ' to the procedure.
            Grid_Print(grdReport, My.Resources.Resources.NewFilesaddedbyUser, strDate & " to " & toDate)

        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Index 8 is the custom range. The date pickers are shown only then, which matches Case 8 in
    ''' btnNewFilesUser_Click.
    ''' </summary>
    Private Sub cmbRange1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRange1.SelectedIndexChanged
        Try

            If cmbRange1.SelectedIndex = 8 Then
                dtFrom1.Visible = True
                dtTo1.Visible = True
            Else
                dtFrom1.Visible = False
                dtTo1.Visible = False
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way for the other range selector, toggling dtFrom and dtTo.
    ''' </summary>
    Private Sub cmbRange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRange.SelectedIndexChanged
        Try
            If cmbRange.SelectedIndex = 8 Then
                dtFrom.Visible = True
                dtTo.Visible = True
            Else
                dtFrom.Visible = False
                dtTo.Visible = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        End Try
    End Sub
End Class
''' <summary>
''' Acts as both format provider and custom formatter. Because GetFormat returns this object for any
''' requested type, passing it to String.Format sends every argument through Format.
''' </summary>
Friend Class BooleanFormatter
    Implements IFormatProvider, ICustomFormatter

    ''' <summary>
    ''' The output texts for a true or false value, fixed at construction.
    ''' </summary>
    Private trueString As String
    Private falseString As String

    Public Sub New(ByVal trueString As String, ByVal falseString As String)
        Me.trueString = trueString
        Me.falseString = falseString
    End Sub
    ' Define the required GetFormat method.
    Public Function GetFormat(ByVal type As Type) As Object Implements _
      IFormatProvider.GetFormat

        Return Me
    End Function
    ' Define the required Format method.
    Public Function Format(ByVal formatString As String, ByVal arg As Object,
      ByVal formatProvider As IFormatProvider) As String Implements ICustomFormatter.Format

        ' formatString and formatProvider are ignored. Convert.ToBoolean treats any nonzero number
        ' as true, parses "True" or "False" text, and gives False for Nothing. Any other text
        ' throws a FormatException.
        If Convert.ToBoolean(arg) = True Then
            Return trueString
        Else
            Return falseString
        End If
    End Function
End Class
