' Builds the printable report for the report kind held in openRep. It captions the columns of the
' query result in dtReports, binds that table through ds1 to the gdReport grid, and then sets
' per-kind column widths, alignment, summaries and grouping. For six count-style kinds it also
' calls GetChart and places a bar chart and a pie chart above the grid, but only when intLoad is
' 0. Print settings shared by all kinds are then applied, the grid becomes the report's printable
' component, and ReportCreation runs before the report is returned. dtReports must already hold
' the result for openRep, and report1, ds1 and the grid are reused across calls, so earlier state
' is cleared first.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DVCommon
Imports System.Linq

Partial Public Class frmReportDisplay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns a new XtraReport_Main that prints gdReport. If any step throws, the Catch block logs
    ''' the error and the function falls through to its end, so the caller receives Nothing rather
    ''' than a partly built report.
    ''' </summary>
    Private Function GetReport() As DevExpress.XtraReports.UI.XtraReport
        Try
            ' A new report object replaces report1 on every call, so per-kind settings such as
            ' Name, the default file name and the container location never carry over from an
            ' earlier report.
            report1 = New XtraReport_Main

            ' The tables, grid columns and group summaries from the previous call are cleared first. Adding
            ' dtReports to ds1 while it is still in the set would throw, and clearing the columns
            ' lets the grid regenerate them for the new table's schema.
            ds1.Tables.Clear()
            gvReport.Columns.Clear()
            gvReport.GroupSummary.Clear()

            ' A single loop index is shared by every formatting loop in the Select Case below.
            Dim intDg As Integer = 0
            ' The first memo editor already registered on the grid is reused, so repeated calls do
            ' not add one more repository item each time. A new one is created and registered only
            ' when the grid has none yet.
            Dim repLookupDocType1 As RepositoryItemMemoEdit = Me.gdReport.RepositoryItems.OfType(Of RepositoryItemMemoEdit)().FirstOrDefault()
            If repLookupDocType1 Is Nothing Then
                repLookupDocType1 = New RepositoryItemMemoEdit
                Me.gdReport.RepositoryItems.Add(repLookupDocType1)
            End If
            ' RowAutoHeight lets rows grow taller to fit multi-line memo cells; it is set again
            ' with the other view options further down.
            gvReport.OptionsView.RowAutoHeight = True

            ' Each Case captions the columns it expects by name before binding. A named column
            ' missing from dtReports makes Columns(...) return Nothing, and the following property
            ' access throws into the Catch block. An openRep value with no Case here leaves ds1
            ' empty, yet the shared formatting and ReportCreation below still run.
            Select Case openRep
                Case ReportName.FilesByExtension
                    ' The window title combines the client title with the report name, and the
                    ' same resource string also names the report and its default export file.
                    Me.Text = strDVTitleClient & " - " & My.Resources.txtFileReport1

                    report1.Name = My.Resources.txtFileReport1
                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.txtFileReport1
                    ' Captions are set on dtReports before the table is bound, so they are already
                    ' in place when the grid builds its columns from the table.
                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    dtReports.Columns("DOCUMENTEXTENSION").Caption = My.Resources.Title_DocumentExtension
                    dtReports.Columns("Column2").Caption = My.Resources.Title_Report_Count
                    ds1.Tables.Add(dtReports)
                    ' Assigning the data source to a grid whose columns were just cleared makes
                    ' the grid regenerate them. The gvReport.Columns("...") lookups that follow
                    ' therefore only work after this line.
                    gdReport.DataSource = ds1.Tables(0)

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column2").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

                    ' Every generated column gets the shared memo editor and a non-wrapping
                    ' header. The second loop assigns the same editor again and turns off wrapping
                    ' for cell text.
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' Columns(2) is positional: it addresses the third generated column, so the
                    ' Sum lands on the count only while the query returns the count third. With
                    ' n0, a sum of 1234 shows as 1,234 with the current culture's group separator.
                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")
                    ' ShowFooter is set only in this Case. Because nothing in this method resets
                    ' it, it stays on for any later report drawn in the same grid.
                    gvReport.OptionsView.ShowFooter = True
                    ' A y value of 1105 is used by every kind that can receive charts. The pie
                    ' chart placed below ends at 410 + 500 = 910, so the grid starts under both
                    ' charts.
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(70, 1105)
                Case ReportName.FilesByCabinet
                    report1.Name = My.Resources.txtFileReport2

                    Me.Text = strDVTitleClient & " - " & My.Resources.txtFileReport2

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.txtFileReport2
                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    dtReports.Columns("FOLDERNAME").Caption = My.Resources.Cabinet
                    dtReports.Columns("Column2").Caption = My.Resources.Title_Report_Count

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    ' Widths of 10 keep the serial-number and count columns narrow next to the
                    ' cabinet name once ColumnAutoWidth (set below) spreads the widths across the
                    ' view.
                    gvReport.Columns("Column1").Width = 10
                    gvReport.Columns("Column2").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column2").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' This is the same positional Sum as in the extension report; it depends on
                    ' Column2 being the third generated column.
                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(60, 1105)
                Case ReportName.FilesByUser
                    report1.Name = My.Resources.txtFileReport3

                    Me.Text = strDVTitleClient & " - " & My.Resources.txtFileReport3

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.txtFileReport3

                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    ' This is the per-user count. It uses the same three-column layout as the
                    ' cabinet report, with USERNAME as the text column.
                    dtReports.Columns("USERNAME").Caption = My.Resources.clsGrid_UserName
                    dtReports.Columns("Column2").Caption = My.Resources.Title_Report_Count
                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    gvReport.Columns("Column1").Width = 10
                    gvReport.Columns("Column2").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column2").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(68, 1105)
                Case ReportName.FilesCheckOutUser
                    report1.Name = My.Resources.txtFileReport4

                    Me.Text = strDVTitleClient & " - " & My.Resources.txtFileReport4

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.txtFileReport4

                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    ' This kind has the same shape as the per-user report; only the caption of
                    ' USERNAME differs, marking the user who holds the files checked out.
                    dtReports.Columns("USERNAME").Caption = My.Resources.CheckedOutBy
                    dtReports.Columns("Column2").Caption = My.Resources.Title_Report_Count
                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    gvReport.Columns("Column1").Width = 10
                    gvReport.Columns("Column2").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column2").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center


                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next

                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")

                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(68, 1105)

                ' The OCR summary uses Column2 as its label column and Column3 as its count
                ' column, so its widths and alignment target Column3 instead of Column2.
                Case ReportName.OCRSummary

                    report1.Name = My.Resources.Title_OCRSummary

                    Me.Text = strDVTitleClient & " - " & My.Resources.Title_OCRSummary

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.Title_OCRSummary
                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    dtReports.Columns("Column2").Caption = My.Resources.Title_OCRSummary
                    dtReports.Columns("Column3").Caption = My.Resources.Title_Report_Count
                    ' Row labels are placed by position: rows 0 to 3 get fixed label texts in
                    ' their second cell (Item(1)). A result with 2 rows gets only the first two
                    ' labels, and any fifth or later row keeps the value it came with.
                    For i As Integer = 0 To dtReports.Rows.Count - 1 Step 1
                        If i = 0 Then
                            dtReports.Rows(i).Item(1) = My.Resources.Title_TotalOCRed
                        ElseIf i = 1 Then
                            dtReports.Rows(i).Item(1) = My.Resources.Title_TotalPendingOCR
                        ElseIf i = 2 Then
                            dtReports.Rows(i).Item(1) = My.Resources.Title_TotalSkipped
                        ElseIf i = 3 Then
                            dtReports.Rows(i).Item(1) = My.Resources.Title_TotalNotMarkedOCT
                        End If
                    Next
                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    gvReport.Columns("Column1").Width = 10
                    ' Column3 holds the counts here, so it takes the narrow width and centered
                    ' text that Column2 gets in the other count reports.
                    gvReport.Columns("Column3").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column3").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next

                    ' Columns(2) here is the third generated column, which matches Column3 when
                    ' the table keeps the order Column1, Column2, Column3. The format string
                    ' carries trailing spaces after the number.
                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}   ")
                    gvReport.Columns(2).SummaryText.PadRight(8)
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(68, 1105)
                ' This lists checked-out files grouped by the user holding them, with a group-row
                ' summary and a footer count in place of charts.
                Case ReportName.chekOutFiles
                    report1.Name = My.Resources.FileRpt_CheckOutFiles

                    Me.Text = strDVTitleClient & " - " & My.Resources.FileRpt_CheckOutFiles

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.FileRpt_CheckOutFiles
                    ' The group summary list was cleared at the top, so this item is the only one
                    ' the view holds for this kind. It uses USERNAME as its field and shows its
                    ' value in parentheses in each group row.
                    Dim group As DevExpress.XtraGrid.GridGroupSummaryItem = gvReport.GroupSummary.Add()
                    group.FieldName = "USERNAME"

                    group.Tag = 1
                    group.DisplayFormat = "({0})"

                    dtReports.Columns("USERNAME").Caption = My.Resources.CheckedOutBy

                    dtReports.Columns("FILENAME").Caption = My.Resources.File & My.Resources.clsGrid_Cap_FName
                    dtReports.Columns("Column1").Caption = My.Resources.clsGrid_Cap_Location

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' Count tallies rows rather than adding values, so it works on the second
                    ' generated column whatever that column holds.
                    gvReport.Columns(1).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Count, My.Resources.TotalFiles & "{0:n0}")

                    gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    ' Setting GroupIndex to 0 makes USERNAME the first (and here only) grouping
                    ' level, so rows appear under one group row per user.
                    gvReport.Columns("USERNAME").GroupIndex = 0

                    ' This kind gets no charts, so the grid starts near the top of the detail band
                    ' at y 2 instead of 1105.
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(68, 2)

                Case ReportName.AssignedProfile
                    report1.Name = My.Resources.FileRpt_AssignedProfile
                    Me.Text = strDVTitleClient & " - " & My.Resources.FileRpt_AssignedProfile

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.FileRpt_AssignedProfile
                    dtReports.Columns("PROFILE NAME").Caption = My.Resources.Profile_Cap_Name
                    dtReports.Columns("DOC_NAME").Caption = My.Resources.Title_Report_FileName
                    dtReports.Columns("Doc_LOCATION").Caption = My.Resources.clsGrid_Cap_Location
                    ' Captions are given for all five result columns, including PROFILE NAME,
                    ' which is hidden once the grid is built.
                    dtReports.Columns("SYSTEM_ID").Caption = My.Resources.gridCol1
                    dtReports.Columns("DOC_DESCRIPITON").Caption = My.Resources.Cap_Desc

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    ' The grid control is widened to the report's page width. The container width
                    ' is set separately from the page width and margins after the Select Case.
                    gdReport.Width = report1.PageWidth

                    ' Hiding the column removes PROFILE NAME from both view and print while the
                    ' value stays in the bound table.
                    gvReport.Columns("PROFILE NAME").Visible = False
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next

                    gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

                    ' Only this kind sets a group footer font, in the same Tahoma 8.25 size used
                    ' for its header and footer fonts.
                    gvReport.Appearance.GroupFooter.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(15, 2)
                Case ReportName.ListUserOwner
                    report1.Name = My.Resources.FileRpt_FileOwner
                    Me.Text = strDVTitleClient & " - " & My.Resources.FileRpt_FileOwner

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.FileRpt_FileOwner
                    dtReports.Columns("USERNAME").Caption = My.Resources.Title_FileOwner
                    dtReports.Columns("FILENAME").Caption = My.Resources.Title_Report_FileName
                    dtReports.Columns("LOCATION").Caption = My.Resources.clsGrid_Cap_Location

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' The footer counts FILENAME rows, giving the total number of listed files
                    ' across all owners.
                    gvReport.Columns("FILENAME").SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Count, My.Resources.TotalFiles & " {0:n0}")

                    gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    ' Column resizing is allowed for this grouped list so widths can be changed by
                    ' hand in the view.
                    gvReport.OptionsCustomization.AllowColumnResizing = True

                    ' Rows are grouped by owner through USERNAME; the file count in the footer
                    ' still covers all groups.
                    gvReport.Columns("USERNAME").GroupIndex = 0

                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(68, 2)

                Case ReportName.ListUserByGroup
                    report1.Name = My.Resources.FileRpt_UserByGroup
                    Me.Text = strDVTitleClient & " - " & My.Resources.FileRpt_UserByGroup

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.FileRpt_UserByGroup
                    dtReports.Columns("GROUPNAME").Caption = My.Resources.Title_GroupName
                    dtReports.Columns("USERNAME").Caption = My.Resources.Title_UserName
                    dtReports.Columns("FULLNAME").Caption = My.Resources.Title_FullName
                    dtReports.Columns("USERDESC").Caption = My.Resources.Title_UserDesc

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' The footer count on USERNAME gives the number of user rows across all
                    ' groups, since a user can appear once per group.
                    gvReport.Columns("USERNAME").SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Count, My.Resources.TotalFiles & " {0:n0}")

                    gvReport.Appearance.HeaderPanel.Font = New Font("Tahoma", 8.25, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                    gvReport.Appearance.FooterPanel.Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    gvReport.OptionsCustomization.AllowColumnResizing = True

                    ' Grouping by GROUPNAME lists each group's members under their own group row.
                    gvReport.Columns("GROUPNAME").GroupIndex = 0


                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(68, 2)

                Case ReportName.FileVersion

                    report1.Name = My.Resources.FileRpt_Ver

                    Me.Text = strDVTitleClient & " - " & My.Resources.FileRpt_Ver

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.FileRpt_Ver
                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    dtReports.Columns("FILENAME").Caption = My.Resources.Title_Report_FileName
                    dtReports.Columns("Column2").Caption = My.Resources.clsGrid_Cap_Location
                    dtReports.Columns("VERSIONS").Caption = My.Resources.Title_VersionReport

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' Widths are set after the formatting loops in this Case. The order does not
                    ' matter because those loops touch only wrapping and the editor, not widths.
                    gvReport.Columns("Column1").Width = 10
                    gvReport.Columns("VERSIONS").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    ' Version counts are centered like the serial column; no footer summary is
                    ' added for this kind.
                    gvReport.Columns("VERSIONS").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(70, 2)
                Case ReportName.NewFilesByCabinet

                    report1.Name = My.Resources.NewFilesAddedbyCabinet

                    Me.Text = strDVTitleClient & " - " & My.Resources.NewFilesAddedbyCabinet

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.NewFilesAddedbyCabinet
                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    dtReports.Columns("FOLDERNAME").Caption = My.Resources.Cabinet
                    dtReports.Columns("Column2").Caption = My.Resources.FilesAdded

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)


                    gvReport.Columns("Column1").Width = 10
                    gvReport.Columns("Column2").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column2").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center


                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")
                    ' This count report gets no charts, so it sits near the top at y 5 even though
                    ' its layout matches the cabinet report.
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(60, 5)
                Case ReportName.NewFilesAddedByUser

                    report1.Name = My.Resources.NewFilesaddedbyUser

                    Me.Text = strDVTitleClient & " - " & My.Resources.NewFilesaddedbyUser

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.NewFilesaddedbyUser
                    dtReports.Columns("FULLNAME").Caption = My.Resources.UserName
                    dtReports.Columns("PROFILENAME").Caption = My.Resources.Profile_Text
                    ' In this kind Column1 is the count column, not a serial number; the summaries
                    ' and widths below all target it.
                    dtReports.Columns("Column1").Caption = My.Resources.Title_Report_Count

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    gvReport.Columns("Column1").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    ' Group footers are always shown, so every user group prints its subtotal line
                    ' even when the group is not expanded.
                    gvReport.OptionsView.GroupFooterShowMode = GroupFooterShowMode.VisibleAlways
                    ' Grouping by FULLNAME puts the profiles and counts of each user under one
                    ' group row.
                    gvReport.Columns("FULLNAME").Group()
                    ' The format "{1}" makes group rows show only the group value, the user's full
                    ' name, without the column caption or summary text.
                    gvReport.GroupFormat = "{1}"
                    ' The per-group Sum of Column1 appears in the group footer under Column1. For
                    ' example, a user with counts 3 and 4 shows a subtotal of 7, and the footer
                    ' total below adds up the subtotals of all groups.
                    Dim summary As New GridGroupSummaryItem
                    summary.SummaryType = DevExpress.Data.SummaryItemType.Sum

                    summary.FieldName = "Column1"
                    summary.DisplayFormat = My.Resources.SubTotal & " {0:n0}"
                    summary.ShowInGroupColumnFooter = gvReport.Columns("Column1")
                    gvReport.GroupSummary.Add(summary)

                    gvReport.Columns("Column1").SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")

                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(60, 5)

                Case ReportName.TotalFilesByProfile
                    report1.Name = My.Resources.TotalFilesbyProfile
                    Me.Text = strDVTitleClient & " - " & My.Resources.TotalFilesbyProfile

                    report1.ExportOptions.PrintPreview.DefaultFileName = My.Resources.TotalFilesbyProfile
                    dtReports.Columns("Column1").Caption = My.Resources.Title_SrNo
                    dtReports.Columns("PROFILENAME").Caption = My.Resources.Profile_Text
                    dtReports.Columns("Column2").Caption = My.Resources.Title_Report_Count

                    ds1.Tables.Add(dtReports)
                    gdReport.DataSource = ds1.Tables(0)

                    gvReport.Columns("Column1").Width = 10
                    gvReport.Columns("Column2").Width = 10

                    gvReport.Columns("Column1").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                    gvReport.Columns("Column2").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    For intDg = 0 To gvReport.Columns.Count - 1
                        gvReport.Columns(intDg).AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                        CType(gdReport.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns(intDg).ColumnEdit = repLookupDocType1
                    Next
                    gvReport.Columns(2).SummaryItem.SetSummary(DevExpress.Data.SummaryItemType.Sum, My.Resources.TotalFiles & " {0:n0}")

                    ' This kind is in the chart list below, so its grid starts at y 1105, beneath
                    ' where the charts go.
                    report1.PrintableComponentContainer1.LocationF = New System.Drawing.Point(60, 1105)

            End Select

            ' Charts are added only when intLoad is 0. For any other value the grid prints without
            ' them, while keeping the location set in its Case.
            If intLoad = 0 Then

                ' These six kinds are the only ones given a y of 1105 in their Case, leaving room
                ' for the charts placed here.
                If openRep = ReportName.FilesByExtension Or openRep = ReportName.FilesByUser Or openRep = ReportName.FilesByCabinet Or openRep = ReportName.FilesCheckOutUser Or openRep = ReportName.OCRSummary Or openRep = ReportName.TotalFilesByProfile Then
                    ' GetChart is called before the two chart controls are added to the detail
                    ' band and sized.
                    GetChart()
                    Dim myControls(2) As XRControl
                    myControls(0) = xtraBarchart
                    myControls(1) = xtraPieChart
                    report1.Detail.Controls.Add(myControls(0))
                    report1.Detail.Controls.Add(myControls(1))
                    ' The bar chart takes 600 x 400 at y 2, so it ends at y 402. The pie chart
                    ' starts at y 410, leaving an 8-unit gap, and ends at y 910.
                    xtraBarchart.SizeF = New SizeF(600.0F, 400.0F)
                    xtraBarchart.LocationF = New PointF(130.0F, 2.0F)
                    xtraPieChart.SizeF = New SizeF(500.0F, 500.0F)
                    xtraPieChart.LocationF = New PointF(130.0F, 410.0F)
                End If

            End If

            'set with  of printable component container equal to page width

            report1.PrintableComponentContainer1.WidthF = report1.PageWidth - report1.Margins.Left - report1.Margins.Right - 4
            CType(gdReport.MainView, GridView).OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.True
            CType(gdReport.MainView, GridView).AppearancePrint.HeaderPanel.FontStyleDelta = FontStyle.Bold

            ' With print AutoWidth off, printing uses the column widths from the view instead of
            ' stretching the columns to the page.
            CType(gdReport.MainView, GridView).OptionsPrint.AutoWidth = False
            CType(gdReport.MainView, GridView).OptionsPrint.UsePrintStyles = True
            CType(gdReport.MainView, GridView).AppearancePrint.HeaderPanel.BackColor = Color.AntiqueWhite
            CType(gdReport.MainView, GridView).OptionsView.ColumnAutoWidth = True
            CType(gdReport.MainView, GridView).OptionsView.RowAutoHeight = True


            CType(gdReport.MainView, GridView).OptionsPrint.PrintVertLines = True
            ' The grouped per-user report prints without alternating row colors and with a white
            ' group footer. Every other kind alternates white and light gray rows.
            If openRep = ReportName.NewFilesAddedByUser Then
                CType(gdReport.MainView, GridView).OptionsPrint.EnableAppearanceEvenRow = False
                CType(gdReport.MainView, GridView).OptionsPrint.EnableAppearanceOddRow = False
                CType(gdReport.MainView, GridView).AppearancePrint.GroupFooter.BackColor = Color.White
            Else
                CType(gdReport.MainView, GridView).OptionsPrint.EnableAppearanceEvenRow = True
                CType(gdReport.MainView, GridView).OptionsPrint.EnableAppearanceOddRow = True
                CType(gdReport.MainView, GridView).AppearancePrint.EvenRow.BackColor = Color.White
                CType(gdReport.MainView, GridView).AppearancePrint.OddRow.BackColor = Color.LightGray

            End If

            ' Group footers and the main footer are printed, so the subtotals and totals set up in
            ' the Cases also appear on paper.
            CType(gdReport.MainView, GridView).OptionsPrint.PrintGroupFooter = True
            CType(gdReport.MainView, GridView).OptionsPrint.PrintFooter = True
            ' The new fonts are built from the current print fonts with a bold style. The footer
            ' font keeps its family but is fixed at 11 points.
            CType(gdReport.MainView, GridView).AppearancePrint.GroupRow.Font = New Font(CType(gdReport.MainView, GridView).AppearancePrint.GroupRow.Font, FontStyle.Bold)
            CType(gdReport.MainView, GridView).AppearancePrint.GroupFooter.Font = New Font(CType(gdReport.MainView, GridView).AppearancePrint.GroupFooter.Font, FontStyle.Bold)
            CType(gdReport.MainView, GridView).AppearancePrint.FooterPanel.Font = New Font(CType(gdReport.MainView, GridView).AppearancePrint.FooterPanel.Font.FontFamily, 11, FontStyle.Bold)

            ' The grid is attached to the report only after all view and print options are set.
            ' ReportCreation then runs on the finished report1.
            report1.PrintableComponentContainer1.PrintableComponent = gdReport
            ReportCreation()
            Return report1

        Catch ex As Exception
            ' The error is logged with the client log location; nothing is rethrown, so the caller
            ' must handle a Nothing result.
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Function

End Class
